#Region " Imports "

Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Color
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Text


#End Region


Partial Module ReportGroups
    ''' <summary>
    ''' Base class for the report generators. It holds the scan settings (target, date range,
    ''' keywords, relevance filter, description, output folder and name), shared HTML styling, and
    ''' the ReportBody buffer that subclasses fill. CheckTargetTime and CheckforKeywords decide
    ''' which rows are highlighted or relevant. CreateReport cleans the body, wraps it in a page,
    ''' writes ReportName plus .htm under ReportDirectory, optionally encrypts it, and inserts a
    ''' Reports row, returning its id. DeleteReport removes a report's files and row by id.
    ''' </summary>
    Public Class GenericReport
#Region " Events "

        ''' <summary>
        ''' Raised only from CreateReport here; subclasses that declare their own CheckPoint event
        ''' raise that one for scan progress.
        ''' </summary>
        Public Event Checkpoint(ByVal Message As String, ByVal Append As Boolean)

#End Region

#Region " Declarations "

        ''' <summary>
        ''' Page script that cancels a right-button mouse-down under both the document.all and the
        ''' document.layers event models.
        ''' </summary>
        Protected Const KillContextMenuStr As String = "<script language=""JavaScript"">function click(e) {if (document.all) {if (event.button == 2) {return false;}}if (document.layers) {if (e.which == 3){return false;}}}if (document.layers){document.captureEvents(Event.MOUSEDOWN);}document.onmousedown=click; </script>"

        ''' <summary>
        ''' Colours and table attributes are spliced verbatim into HTML attribute text by
        ''' subclasses.
        ''' </summary>
        Protected HeaderColor As String = "#B0c4de"
        Protected AlternateColor As String = "#eeeeee"
        Protected Highlight As String = "#FF0000"
        Protected CellPadding As String = "cellpadding=2"
        Protected CellSpacing As String = "cellspacing=0"
        Private Dated, Tagged As Boolean
        Private TargetDir As String
        Private StartDte, EndDte As Date
        Private Keywrds, ReportDir, ReprtName As String
        Private ShowRelevant As Boolean
        Private Desc As String
        Private RptType As String
        ''' <summary>
        ''' Written into the page head by CreateReport. It sets the table font, full width, and the
        ''' black cell and table borders.
        ''' </summary>
        Private Style As String = "<style>a{text-decoration:none;color:black;}a-visited{color:black;}td{BORDER-BOTTOM: black 1px solid;}table{font-family:arial; width:100%; font-size:8pt; BORDER-RIGHT: black 1px solid; BORDER-TOP: black 1px solid; LEFT: 8px; BORDER-LEFT: black 1px solid; BORDER-BOTTOM: black 1px solid;}</style>"
        ''' <summary>
        ''' Filled by subclasses and read by CreateReport. No shown code clears it, so a second scan
        ''' on the same instance appends to the first.
        ''' </summary>
        Public ReportBody As New StringBuilder("")

        Public Enum ReportCategory
            IndexDatExtraction
            DirectoryProfiler
        End Enum

#End Region

#Region " Properties "

        Public Property ReportType() As String
            Get
                Return RptType
            End Get
            Set(ByVal Type As String)
                RptType = Type
            End Set
        End Property

        Public Property IsTagged() As Boolean
            Get
                Return Tagged
            End Get
            Set(ByVal Tag As Boolean)
                Tagged = Tag
            End Set
        End Property

        Public Property IsDated() As Boolean
            Get
                Return Dated
            End Get
            Set(ByVal Tag As Boolean)
                Dated = Tag
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Desc
            End Get
            Set(ByVal Text As String)
                Desc = Text
            End Set
        End Property

        Public Property OnlyShowRelevant() As Boolean
            Get
                Return ShowRelevant
            End Get
            Set(ByVal ShowR As Boolean)
                ShowRelevant = ShowR
            End Set
        End Property

        Public Property ReportName() As String
            Get
                Return ReprtName
            End Get
            Set(ByVal Name As String)
                ReprtName = Name
            End Set
        End Property
        Public Property ReportDirectory() As String
            Get
                Return ReportDir
            End Get
            Set(ByVal Name As String)
                ' Creates a missing directory. If that fails, the user is told and the property
                ' becomes an empty string, so later paths resolve against the current directory.
                If Not Directory.Exists(Name) Then
                    Try
                        Directory.CreateDirectory(Name)
                    Catch ex As Exception
                        MsgBox("Could not create report directory.")
                        ReportDir = ""
                        Exit Property
                    End Try
                End If
                ReportDir = Name
            End Set
        End Property

        Public Property Keywords() As String
            Get
                Return Keywrds
            End Get
            Set(ByVal Word As String)
                Keywrds = Word
            End Set
        End Property


        Public Property StartDate() As Date
            Get
                Return StartDte
            End Get
            Set(ByVal Dte As Date)
                StartDte = Dte
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return EndDte
            End Get
            Set(ByVal Dte As Date)
                EndDte = Dte
            End Set
        End Property

        Public Property TargetDirectory() As String
            Get
                Return TargetDir
            End Get
            Set(ByVal Text As String)
                TargetDir = Text
            End Set
        End Property

#End Region

#Region " Procedures "


        Public Sub New()
            ' A GUID's text has five hyphen-separated groups. The last holds 12 hex digits and
            ' becomes the default name, e.g. a1b2c3d4e5f6.
            Me.ReportName = Guid.NewGuid.ToString.Split("-")(4)
            Description = ""
        End Sub

        Protected Function DetermineFreeSpace() As Double
            ' Returns the free space that Core.Util.FreeMegaBytesOnDisk reports for the drive root
            ' holding the running executable.
            Return Core.Util.FreeMegaBytesOnDisk(System.IO.Path.GetPathRoot(System.Windows.Forms.Application.ExecutablePath))
        End Function

        ''' <summary>
        ''' Removes every character that Chr gives for codes 0 to 31 and 128 to 255. That includes
        ''' tab, carriage return and line feed, so line breaks vanish, along with any upper-range
        ''' letters.
        ''' </summary>
        Protected Function CleanString(ByVal strPhrase As String) As String

            Dim a As Integer
            For a = 0 To 31
                strPhrase = strPhrase.Replace(Chr(a), "")
            Next

            For a = 128 To 255
                strPhrase = strPhrase.Replace(Chr(a), "")
            Next
            Return strPhrase
        End Function

        Public Function CheckTargetTime(ByVal d As Date) As Boolean
            ' Compares calendar dates only and includes both ends, so any time on the start or end
            ' day counts as inside. If StartDate is after EndDate, nothing matches.
            If d.Date <= Me.EndDate.Date And d.Date >= Me.StartDate.Date Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Keywords is a comma-separated list, trimmed and matched case-insensitively as
        ''' substrings, with blank entries skipped. For Keywords Tax, ,Bank and s
        ''' MyBankStatement.pdf, bank is found and the result is True.
        ''' </summary>
        Public Function CheckforKeywords(ByVal s As String) As Boolean

            Dim arrKeywords As String()
            Dim Keyword As String

            If Me.Keywords = "" Then
                Return False
            End If

            arrKeywords = Me.Keywords.Split(",")
            For Each Keyword In arrKeywords
                If Keyword.Trim <> "" And s.ToLower.IndexOf(Keyword.Trim.ToLower) >= 0 Then
                    Return True
                End If
            Next
            Return False
        End Function

        '******************************************************** CreateReport ********************************************************
        'Description:   Writes final report to disk, and adds record to global database.
        '******************************************************************************************************************************

        Public Function CreateReport(ByVal Body As String, ByVal Encrypted As Boolean) As Integer

            Dim cmd As OleDbCommand
            Dim cn As OleDbConnection
            Dim id As Integer


            RaiseEvent Checkpoint("Performing Cleanup ...", False)

            ' Cleaning runs on the finished body, so control and upper-range characters never
            ' reach the file.
            Body = CleanString(Body)

            RaiseEvent Checkpoint("Writing report to file ...", False)
            ' Plain concatenation, so ReportDirectory must end with a separator. File.Create
            ' overwrites an existing file of the same name.
            Using FileWriter As New StreamWriter(File.Create(Me.ReportDirectory & Me.ReportName & ".htm"))

                FileWriter.Write("<html><head>")
                FileWriter.Write("<title>Fenredex Forensic Suite Report</title>")
                FileWriter.Write(Style)
                FileWriter.Write("</head><body>")
                FileWriter.Write(Body)
                FileWriter.Write("</body></html>")
            End Using


            ' When encrypting, the plain .htm is deleted right after being passed to
            ' Core.Evvetia's Encrypt with the .enc path.
            If Encrypted Then
                RaiseEvent Checkpoint("Encrypting report ...", False)
                Dim Encrypter As New Core.Evvetia(FileData.sInfo.Password)
                Encrypter.Encrypt(Me.ReportDirectory & Me.ReportName & ".htm", Me.ReportDirectory & Me.ReportName & ".enc")
                File.Delete(Me.ReportDirectory & Me.ReportName & ".htm")
            End If

            cn = New OleDbConnection(FileData.ConnStr)
            cmd = New OleDbCommand
            cmd.Connection = cn
            ' OleDb binds ? placeholders by position, so parameters must be added in the listed
            ' column order; their names are not used for matching.
            cmd.CommandText = "INSERT INTO Reports([FileName],[Type],[Created],[Description],[Target Directory],[Relevant Results Only],[Report Group]) VALUES (?,?,?,?,?,?,?)"
            cmd.Parameters.AddWithValue("@FileName", If(Me.ReportName, ""))
            cmd.Parameters.AddWithValue("@Type", If(Me.ReportType, ""))
            cmd.Parameters.Add("@Created", OleDbType.Date).Value = Date.Now
            cmd.Parameters.AddWithValue("@Description", If(Me.Description, ""))
            cmd.Parameters.AddWithValue("@TargetDirectory", If(Me.TargetDirectory, ""))
            cmd.Parameters.AddWithValue("@RelevantResultsOnly", Me.OnlyShowRelevant)
            cmd.Parameters.AddWithValue("@ReportGroup", If(FileData.ActiveReportGroup, ""))

            RaiseEvent Checkpoint("Updating report database ...", False)

            Try
                cn.Open()
                cmd.ExecuteNonQuery()

                cmd.Parameters.Clear()
                ' @@Identity is read on the same open connection straight after the insert, giving
                ' the auto-number just assigned.
                cmd.CommandText = "SELECT @@Identity"

                id = CType(cmd.ExecuteScalar(), Integer)

            Catch x As Exception
                ' On any database error the message is shown and id keeps its default of 0, which
                ' is then returned.
                MsgBox(x.Message)
            Finally
                cn.Close()
            End Try

            Return id

        End Function

        ''' <summary>
        ''' Removes a report by id. It looks up the file name, deletes the .htm, the .enc and the
        ''' _FILES folder under reports/, then deletes the row. With Warn set, choosing Cancel
        ''' returns False before anything is touched.
        ''' </summary>
        Public Shared Function DeleteReport(ByVal ID As Integer, ByVal Warn As Boolean) As Boolean
            Dim strFile As String
            Dim Retval As Boolean

            If Warn Then
                If MessageBox.Show("This will permanently remove the selected report.  Are you sure?", "Delete Report", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                    Return False
                End If
            End If

            Dim cn As New OleDbConnection(ForensicScan.FileData.ConnStr)
            Dim cmd As New OleDbCommand("SELECT [FileName] FROM Reports WHERE [ID] = " & ID, cn)

            cn.Open()

            strFile = CType(cmd.ExecuteScalar, String)

            ' Paths are fixed to reports/ relative to the current directory, whatever
            ' ReportDirectory the report was written with.
            If System.IO.Directory.Exists("reports/") Then
                If System.IO.File.Exists("reports/" & strFile & ".htm") Then
                    System.IO.File.Delete("reports/" & strFile & ".htm")
                End If
                If System.IO.File.Exists("reports/" & strFile & ".enc") Then
                    System.IO.File.Delete("reports/" & strFile & ".enc")
                End If
                If System.IO.Directory.Exists("reports/" & strFile & "_FILES") Then
                    For Each s As String In System.IO.Directory.GetFiles("reports/" & strFile & "_FILES")
                        Try
                            ' Attributes are reset first so read-only thumbnails can be deleted. A
                            ' failure on one file is reported and the loop continues.
                            System.IO.File.SetAttributes(s, IO.FileAttributes.Normal)
                            System.IO.File.Delete(s)
                        Catch ex As Exception
                            Retval = False
                            MsgBox("Could not delete file " & s & " - " & ex.Message)
                        End Try
                    Next
                    Try
                        ' Directory.Delete without recursion succeeds only on an empty folder,
                        ' which is why the files are removed first.
                        System.IO.Directory.Delete("reports/" & strFile & "_FILES")
                    Catch ex As Exception
                        Retval = False
                        MsgBox("Coud not delete directory reports\" & strFile & "_FILES")
                    End Try
                End If
            Else
                MsgBox("Cannot find report directory!")
            End If
            Try
                cmd.CommandText = "DELETE * FROM Reports WHERE [ID] = " & ID
                cmd.ExecuteNonQuery()
                ' The return value is decided by the row delete alone; it overwrites any False set
                ' during file cleanup.
                Retval = True
            Catch ex As Exception
                Retval = False
            Finally

            End Try
            cn.Close()
            Return Retval

        End Function
#End Region

    End Class

End Module
