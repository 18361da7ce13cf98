Option Explicit On 
Imports System.Collections.Specialized
Imports System.Windows.Forms.Application
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices


Partial Module ReportGroups
    ''' <summary>
    ''' Builds an HTML profile of one directory: a header describing the scan settings, then a row
    ''' per entry with name, file type or thumbnail, and creation, last-access and last-write times,
    ''' with keyword and date hits shown in red. GetInfo walks the top level and, when IncludeSubDir
    ''' is set, hands each subdirectory to WriteSubTable, which recurses and writes its own
    ''' bracketed block. Both append to the inherited ReportBody, share ImageCount by reference so
    ''' thumbnails get unique numbers, and honour OnlyShowRelevant. GetInfo ends by passing the
    ''' finished body to the inherited CreateReport.
    ''' </summary>
    Public Class DirectoryProfiler
        Inherits ReportGroups.GenericReport

        ''' <summary>
        ''' This class raises its own progress event, while the base class's CreateReport raises the
        ''' base Checkpoint event.
        ''' </summary>
        Public Event CheckPoint(ByVal Message As String, ByVal Append As Boolean)
        Public IncludeSubDir As Boolean
        Public LinkImages As Boolean
        ''' <summary>
        ''' Looked up by the lower-case extension without its dot; a missing key yields Nothing,
        ''' which is shown as Undefined File Type.
        ''' </summary>
        Public ExtList As NameValueCollection
        ''' <summary>
        ''' Longest base name, in characters, shown in full. Longer names are cut to this many
        ''' characters, trimmed, and marked with a tilde before the extension.
        ''' </summary>
        Private Const CutFileName As Integer = 55

        Public Sub New()
            Me.ReportType = "Directory Profile"
        End Sub

        '***************************************************** GetInfo *************************************************************
        'Description:   Runs a sub scan on the targeted directory and retrieves the relevant information.
        '***************************************************************************************************************************

        Public Sub GetInfo()
            Dim s As String
            Dim ImageDir As String
            Dim bFirstTime As Boolean
            Dim Extension As String
            Dim ImageCount As Integer
            ' Hold boxed Date values. The range tests convert them back, and the cells print them
            ' with the default Date-to-text conversion.
            Dim dteCreated, dteLastWritten, dteLastAccessed As Object
            Dim nameLen As Integer

            ImageCount = 0
            ExtList = Core.Util.ExtensionList()
            RaiseEvent CheckPoint("Starting ... ", False)
            ' Only the top level is listed here; deeper levels are reached through WriteSubTable.
            ' If the target is missing or unreadable, this throws out of GetInfo before anything
            ' is appended.
            Dim entries As String() = Directory.GetFileSystemEntries(Me.TargetDirectory)

            If Not Directory.Exists(Me.ReportDirectory) Then Directory.CreateDirectory(Me.ReportDirectory)

            RaiseEvent CheckPoint("Creating Report ... ", False)

            ' Plain concatenation, so ReportDirectory needs a trailing separator. With
            ' ReportDirectory reports/ and ReportName a1b2c3d4e5f6 this is
            ' reports/a1b2c3d4e5f6_FILES, the folder DeleteReport removes for that report.
            ImageDir = ReportDirectory & ReportName & "_FILES"

            If Me.LinkImages Then
                System.IO.Directory.CreateDirectory(ImageDir)
            End If

            ReportBody.Append("<table " & Me.CellPadding & " " & Me.CellSpacing & "><tr><td colspan=5><b>Fenredex Directory Profiler Report</b> - Created " & Date.Now & "</td></tr>")
            ReportBody.Append("<tr><td colspan=5><b>Report Group / Case Tag: </b>" & FileData.ActiveReportGroup & "</td></tr>")
            ReportBody.Append("<tr><td colspan=5><b>Target Directory: </b>" & Me.TargetDirectory & "</td></tr>")
            If Me.IsDated Then
                ReportBody.Append("<tr><td colspan=5><b>Target Date Range: </b>" & Me.StartDate.ToShortDateString & " to " & Me.EndDate.ToShortDateString & "</td></tr>")
            Else
                ReportBody.Append("<tr><td colspan=5><b>Target Date Range: </b>N/A</td></tr>")
            End If
            If Me.IsTagged Then
                ReportBody.Append("<tr><td colspan=5><b>Tagged Keywords: </b>" & Me.Keywords & "</td></tr>")
            Else
                ReportBody.Append("<tr><td colspan=5><b>Tagged Keywords: </b>N/A</td></tr>")
            End If

            ReportBody.Append("<tr><td colspan=5><b>Description / Notes: </b>" & Me.Description & "</td></tr>")
            ReportBody.Append("<tr><td colspan=5><br></td></tr>")
            ReportBody.Append("<tr><td><b>Filename</b></td><td width=100><b>Type</b></td><td><b>Created</b></td><td><b>Last Access</b></td><td><b>Last Written</b></td></tr>")
            ' Shade toggle: the next file row gets AlternateColor while this is True. It flips
            ' once per appended line, so the stripes follow the rows actually written.
            bFirstTime = True

            For Each s In entries
                Dim strWholeLine As String = ""
                Dim AddToReport As Boolean = False
                RaiseEvent CheckPoint("Processing " & s & " ...", False)
                dteCreated = File.GetCreationTime(s)
                dteLastAccessed = File.GetLastAccessTime(s)
                dteLastWritten = File.GetLastWriteTime(s)
                If Directory.Exists(s) Then
                    If IncludeSubDir Then
                        ' WriteSubTable writes its block straight into ReportBody, so strWholeLine
                        ' stays empty. The append further down then adds nothing, but unless only
                        ' relevant rows are shown it still flips the shade.
                        WriteSubTable(s, ImageDir, ImageCount)
                    Else
                        ' Without recursion, a subdirectory gets one header-coloured row, red only
                        ' when its bare name matches a keyword. Dates are not checked for folders.
                        If Me.IsTagged And CheckforKeywords(Path.GetFileName(s)) Then
                            AddToReport = True
                            strWholeLine = strWholeLine & "<tr bgcolor=" & HeaderColor & "><td colspan=5><font color=red>" & Path.GetFileName(s) & " [DIR]</font></td></tr>"
                        Else
                            strWholeLine = strWholeLine & "<tr bgcolor=" & HeaderColor & "><td colspan=5>" & Path.GetFileName(s) & " [DIR]</td></tr>"
                        End If

                    End If
                Else
                    If bFirstTime Then
                        strWholeLine = strWholeLine & "<tr bgcolor=" & AlternateColor & ">"
                    Else
                        strWholeLine = strWholeLine & "<tr>"
                    End If

                    'END DIRECTORY PORTION ++++++++++++++++++++++++++++

                    ' THE FOLLOWING SEGMENT FINDS THE FILETYPE
                    ' OF THE CURRENTLY SELECTED FILE


                    nameLen = Path.GetFileNameWithoutExtension(s).Length
                    ' A keyword hit on the trimmed file name both reddens the name and makes the
                    ' row relevant.
                    If Me.IsTagged And CheckforKeywords(Path.GetFileName(s).Trim) Then
                        AddToReport = True
                        ' Example: a 60-character base name with extension .txt shows its first 55
                        ' characters, trimmed, followed by ~.txt.
                        If nameLen > CutFileName Then
                            strWholeLine = strWholeLine & "<td><font color=red>" & Path.GetFileNameWithoutExtension(s).Substring(0, CutFileName).Trim & "~" & Path.GetExtension(s) & "</font></td>"
                        Else
                            strWholeLine = strWholeLine & "<td><font color=red>" & Path.GetFileName(s).Trim & "</font></td>"
                        End If
                    Else
                        If nameLen > CutFileName Then
                            strWholeLine = strWholeLine & "<td>" & Path.GetFileNameWithoutExtension(s).Substring(0, CutFileName).Trim & "~" & Path.GetExtension(s) & "</td>"
                        Else
                            strWholeLine = strWholeLine & "<td>" & Path.GetFileName(s).Trim & "</td>"
                        End If
                    End If

                    ' Lower-cased and stripped of its leading dot, so Photo.JPG gives jpg, the
                    ' form used by the image test and the ExtList lookup. A file with no extension
                    ' gives an empty string.
                    Extension = (Path.GetExtension(s).ToLower.TrimStart(".".ToCharArray))
                    ' Images become thumbnails only when LinkImages is set, because ImageDir is
                    ' created only then. Otherwise they fall through to the type lookup like any
                    ' other file.
                    If (Extension = "gif" Or Extension = "jpg" Or Extension = "jpeg" Or _
                            Extension = "tif" Or Extension = "bmp" Or Extension = "tiff") And LinkImages Then


                        'Call image shrinker to create thumbnail
                        Try
                            ' Thumbnails are named by the running ImageCount, for example 0.jpg
                            ' and then 1.gif, across the top level and every subdirectory block.
                            ShrinkCopyImage(s, ImageDir & "/" & ImageCount.ToString & "." & Extension)
                            ' The equality test clears read-only only when it is the sole
                            ' attribute on the saved thumbnail.
                            If System.IO.File.GetAttributes(ImageDir & "/" & ImageCount.ToString & "." & Extension) = FileAttributes.ReadOnly Then
                                System.IO.File.SetAttributes(ImageDir & "/" & ImageCount.ToString & "." & Extension, FileAttributes.Normal)
                            End If

                            ' Removing reports/ makes the link relative to the report file:
                            ' reports/a1b2c3d4e5f6_FILES/0.jpg becomes a1b2c3d4e5f6_FILES/0.jpg,
                            ' which resolves when the .htm sits in reports/.
                            strWholeLine = strWholeLine & "<td><img src=" & ImageDir.Replace("reports/", "") & "/" & ImageCount.ToString & "." & Extension & "></img></td>"
                            ' The counter advances only after a successful save, so a failed image
                            ' leaves its number to the next one.
                            ImageCount = ImageCount + 1
                        Catch ex As Exception
                            ' a picture that cannot be read is reported as in the subfolder tables
                            strWholeLine = strWholeLine & "<td><font color=red>Access Denied. [" & ex.Message & "]</font></td>"
                        End Try


                    Else
                        If IsNothing(ExtList(Extension)) = False Then
                            strWholeLine = strWholeLine & "<td>" & ExtList(Extension) & "</td>"
                        Else
                            strWholeLine = strWholeLine & "<td>Undefined File Type</td>"
                        End If
                    End If

                    ' THE FOLLOWING SEGMENT WRITES DATE TIME INFORMATION 
                    ' OF THE CURRENTLY SELECTED FILE
                    If CheckTargetTime(CDate(dteCreated)) And Me.IsDated Then
                        ' Each timestamp is tested on its own, and any one inside the range
                        ' highlights that cell and makes the row relevant. The range test runs
                        ' even when IsDated is False, but And then makes the result False.
                        AddToReport = True
                        strWholeLine = strWholeLine & "<td><font color=" & Highlight & ">" & dteCreated & "</font></td>"
                    Else
                        strWholeLine = strWholeLine & "<td>" & dteCreated & "</td>"
                    End If

                    If CheckTargetTime(dteLastAccessed) And Me.IsDated Then
                        AddToReport = True
                        strWholeLine = strWholeLine & "<td><font color=" & Highlight & ">" & dteLastAccessed & "</font></td>"
                    Else
                        strWholeLine = strWholeLine & "<td>" & dteLastAccessed & "</td>"
                    End If

                    If CheckTargetTime(dteLastWritten) And Me.IsDated Then
                        AddToReport = True
                        strWholeLine = strWholeLine & "<td><font color=" & Highlight & ">" & dteLastWritten & "</font></td>"
                    Else
                        strWholeLine = strWholeLine & "<td>" & dteLastWritten & "</td>"
                    End If

                    strWholeLine = strWholeLine & "</tr>"
                End If

                'END REGULAR FILE PORTION ++++++++++++++++++++++++++++

                If Me.OnlyShowRelevant Then
                    ' With OnlyShowRelevant, a row is kept only when a keyword or date hit set
                    ' AddToReport. The shade flips only for kept rows, so the stripes stay
                    ' regular.
                    If AddToReport Then
                        ReportBody.Append(strWholeLine)
                        bFirstTime = Not bFirstTime
                    End If
                Else
                    ReportBody.Append(strWholeLine)
                    bFirstTime = Not bFirstTime
                End If
            Next

            ReportBody.Append("</table>")
            ' CreateReport writes and optionally encrypts the file and records it in the database.
            ' The returned record id is stored in FileData.Param.
            FileData.Param = CreateReport(ReportBody.ToString, FileData.sInfo.Encrypt)
        End Sub

        ''' <summary>
        ''' Produces a fixed 100 by 100 thumbnail whatever the source's aspect ratio. Errors from
        ''' opening or saving propagate to the caller, which turns them into an Access Denied cell
        ''' or row.
        ''' </summary>
        Private Sub ShrinkCopyImage(ByVal Source As String, ByVal Destination As String)
            Dim img As Bitmap
            Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)

            img = New Bitmap(Source)
            Dim pic As Image = img.GetThumbnailImage(100, 100, myCallback, IntPtr.Zero)
            pic.Save(Destination)
            pic.Dispose()
            img.Dispose()
        End Sub

        ''' <summary>
        ''' Delegate required by GetThumbnailImage; returning False means the thumbnail is never
        ''' aborted.
        ''' </summary>
        Private Function ThumbnailCallback() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Writes one directory's block: a DIRECTORY header with the full path, one row per file,
        ''' then an END DIRECTORY footer. ImageCount is passed by reference, so numbering continues
        ''' across all levels.
        ''' </summary>
        Private Sub WriteSubTable(ByVal s As String, ByRef ImageDir As String, ByRef ImageCount As Integer)
            Dim bSubFirstTime As Boolean = True
            RaiseEvent CheckPoint("Processing " & s & " ...", False)
            ' Relevance here is decided per directory, not per row. One hit anywhere in the
            ' folder, or a listing error, keeps every row of the block when OnlyShowRelevant is
            ' set.
            Dim AddToReport As Boolean = False
            Dim strWholeLineTwo As String
            Dim nameLen As Integer
            ' Remembers where this block starts. Nested calls add their blocks at the end while
            ' this one is still being built; the Finally then inserts this block back at
            ' TableStart, so a folder's rows appear ahead of its subfolders' blocks.
            Dim TableStart As Integer = ReportBody.Length

            ' Unlike GetInfo, this matches keywords against the full path, so a keyword in any
            ' parent folder name marks the header.
            If Me.IsTagged And CheckforKeywords(s) Then
                AddToReport = True
                strWholeLineTwo = "<tr bgcolor=" & Me.HeaderColor & "><td colspan=5><b>DIRECTORY:</b> <i><font color=red>" & s & "</font></i></td></tr>"
            Else
                strWholeLineTwo = "<tr bgcolor=" & Me.HeaderColor & "><td colspan=5><b>DIRECTORY:</b> <i>" & s & "</i></td></tr>"
            End If

            ' Create an array representing the files in the 
            ' current directory.
            Dim strFilePath As String
            Dim dteCreated, dteLastWrite, dteLastAccessed As Object
            Try
                Dim strCurrentDir As String() = System.IO.Directory.GetFileSystemEntries(s)
                For Each strFilePath In strCurrentDir
                    ' A failure on a single entry, such as reading its times or making its
                    ' thumbnail, becomes an Access Denied row and does not stop the rest of the
                    ' folder.
                    Try
                        dteCreated = File.GetCreationTime(strFilePath)
                        dteLastAccessed = File.GetLastAccessTime(strFilePath)
                        dteLastWrite = File.GetLastWriteTime(strFilePath)

                        If Directory.Exists(strFilePath) Then
                            WriteSubTable(strFilePath, ImageDir, ImageCount)
                        Else
                            If bSubFirstTime Then
                                strWholeLineTwo = strWholeLineTwo & "<tr bgcolor=" & Me.AlternateColor & ">"
                            Else
                                strWholeLineTwo = strWholeLineTwo & "<tr>"
                            End If

                            'END DIRECTORY PORTION ++++++++++++++++++++++++++++

                            ' THE FOLLOWING SEGMENT FINDS THE FILETYPE
                            ' OF THE CURRENTLY SELECTED FILE

                            nameLen = Path.GetFileNameWithoutExtension(strFilePath).Length
                            If Me.IsTagged And CheckforKeywords(Path.GetFileName(strFilePath).Trim) Then
                                AddToReport = True
                                If nameLen > CutFileName Then
                                    strWholeLineTwo = strWholeLineTwo & "<td><font color=red>" & Path.GetFileNameWithoutExtension(strFilePath).Substring(0, CutFileName).Trim & "~" & Path.GetExtension(strFilePath) & "</font></td>"
                                Else
                                    strWholeLineTwo = strWholeLineTwo & "<td><font color=red>" & Path.GetFileName(strFilePath).Trim & "</font></td>"
                                End If
                            Else
                                If nameLen > CutFileName Then
                                    strWholeLineTwo = strWholeLineTwo & "<td>" & Path.GetFileNameWithoutExtension(strFilePath).Substring(0, CutFileName).Trim & "~" & Path.GetExtension(strFilePath) & "</td>"
                                Else
                                    strWholeLineTwo = strWholeLineTwo & "<td>" & Path.GetFileName(strFilePath).Trim & "</td>"
                                End If
                            End If

                            Dim Extension As String = Path.GetExtension(strFilePath).ToLower.TrimStart(".".ToCharArray)
                            ' Thumbnail failures are not caught here; the per-entry Catch below
                            ' records them.
                            If (Extension = "gif" Or Extension = "jpg" Or Extension = "jpeg" Or _
                                    Extension = "tif" Or Extension = "bmp" Or Extension = "tiff") And LinkImages Then

                                RaiseEvent CheckPoint("Imaging file " & Path.GetFileName(strFilePath) & " ...", False)
                                'Call image shrinker to create thumbnail
                                ShrinkCopyImage(strFilePath, ImageDir & "/" & ImageCount.ToString & "." & Extension)
                                strWholeLineTwo = strWholeLineTwo & "<td><img src=" & ImageDir.Replace("reports/", "") & "/" & ImageCount.ToString & "." & Extension & "></img></td>"
                                ImageCount = ImageCount + 1

                            Else
                                If IsNothing(ExtList(Extension)) = False Then
                                    strWholeLineTwo = strWholeLineTwo & "<td>" & ExtList(Extension) & "</td>"
                                Else
                                    strWholeLineTwo = strWholeLineTwo & "<td>Undefined File Type</td>"
                                End If
                            End If

                            ' THE FOLLOWING SEGMENT WRITES DATE TIME INFORMATION 
                            ' OF THE CURRENTLY SELECTED FILE
                            If CheckTargetTime(CType(dteCreated, Date)) And Me.IsDated Then
                                AddToReport = True
                                strWholeLineTwo = strWholeLineTwo + "<td><font color=" & Highlight & ">" & dteCreated & "</font></td>"
                            Else
                                strWholeLineTwo = strWholeLineTwo + "<td>" & dteCreated & "</td>"
                            End If

                            If CheckTargetTime(CType(dteLastAccessed, Date)) And Me.IsDated Then
                                AddToReport = True
                                strWholeLineTwo = strWholeLineTwo + "<td><font color=" & Highlight & ">" & dteLastAccessed & "</font></td>"
                            Else
                                strWholeLineTwo = strWholeLineTwo + "<td>" & dteLastAccessed & "</td>"
                            End If

                            If CheckTargetTime(CType(dteLastWrite, Date)) And Me.IsDated Then
                                AddToReport = True
                                strWholeLineTwo = strWholeLineTwo + "<td><font color=" & Highlight & ">" & dteLastWrite & "</font></td>"
                            Else
                                strWholeLineTwo = strWholeLineTwo + "<td>" & dteLastWrite & "</td>"
                            End If

                            strWholeLineTwo = strWholeLineTwo & "</tr>"
                        End If

                        'END REGULAR FILE PORTION ++++++++++++++++++++++++++++

                    Catch ex As Exception
                        strWholeLineTwo = strWholeLineTwo & "<tr><td colspan=5><font color=red>Access Denied. [" & ex.Message & "]</font></td></tr>"
                    End Try
                    ' The shade flips for every entry, subdirectories and failed entries included.
                    bSubFirstTime = Not bSubFirstTime

                Next

                ' Return still runs the Finally block, which is where the block is stored.
                Return

            Catch ex As Exception
                ' Reached when the folder itself cannot be listed; setting AddToReport forces the
                ' error row into the report.
                strWholeLineTwo = strWholeLineTwo & "<tr><td colspan=5><font color=red>Access Denied. [" & ex.Message & "]</font></td></tr>"
                AddToReport = True
                Return
            Finally
                ' The footer and insert sit in Finally so they happen on success, after a listing
                ' error, and on the early Return alike.
                strWholeLineTwo = strWholeLineTwo & "<tr bgcolor=" & Me.HeaderColor & "><td colspan=5><b>END DIRECTORY:</b> <i>" & s & "</i></td></tr>"
                If Me.OnlyShowRelevant Then
                    If AddToReport Then
                        ReportBody.Insert(TableStart, strWholeLineTwo)
                    End If
                Else
                    ReportBody.Insert(TableStart, strWholeLineTwo)
                End If
            End Try
        End Sub

    End Class
End Module
