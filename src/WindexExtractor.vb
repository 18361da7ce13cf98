Option Explicit On 
Imports System.Windows.Forms.Application
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Color
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices


Partial Module ReportGroups

    ''' <summary>
    ''' Finds files named index.dat and turns their contents into an HTML report of visited links,
    ''' cache entries and cookie references. Targets come either from profile folders found through
    ''' the History shell folder, or from a chosen directory or single file. StartScan picks the
    ''' targets and calls RecurseFilesAndFolders, which collects matching paths in arrFiles and sets
    ''' index as a found flag. CreateHtmFile then writes the header and the user and file lists. For
    ''' each file it decodes a temp copy to text and passes it to FindLinks and FindCookies, which
    ''' append to ReportBody. StartScan finishes with CreateReport.
    ''' </summary>
    Public Class WindexExtractor
        Inherits ReportGroups.GenericReport
        ''' <summary>
        ''' Intelligent locates history folders from the registry by OS; Dumb uses TargetDirectory
        ''' as given, either as a folder or as a single file.
        ''' </summary>
        Public Enum Mode
            Intelligent
            Dumb
        End Enum

        Public Event CheckPoint(ByVal Message As String, ByVal Append As Boolean)
        ''' <summary>
        ''' Grows one slot at a time. It stays Nothing until the first match, where UBound throws
        ''' and the callers' Catch starts it at slot 0.
        ''' </summary>
        Private arrFiles() As String   'Four letter files
        ''' <summary>
        ''' Filled only in Intelligent mode on XP or 2000, from profiles that contain a History.IE5
        ''' folder.
        ''' </summary>
        Private arrUsers() As String       'One letter filenames
        ''' <summary>
        ''' The History shell folder path split on backslashes; StartScan reads parts 0, 1, 3 and 4.
        ''' </summary>
        Private HistoryPath() As String
        ''' <summary>
        ''' Set to 1 on any match, so IsNothing(index) means nothing was found.
        ''' </summary>
        Private index As Object
        Private nBias As Object
        Public Property SearchMode() As Mode = Mode.Intelligent

        ' ********************************************************** New ************************************************************
        ' Description:  Sets the report type to index.dat extraction.
        ' ***************************************************************************************************************************

        Public Sub New()
            Me.ReportType = "DAT Extraction"
        End Sub

        Public Sub StartScan() ' Runs both subs.  Facade.

            Dim s As String
            Dim t As String
            ' A regular expression, not a wildcard: $ anchors the end, matching ignores case, and
            ' the dot matches any character.
            Dim SearchString As String = "index.dat$"

            RaiseEvent CheckPoint("Starting search for " & "index.dat files ...", False)

            If SearchMode = Mode.Intelligent Then

                If Core.Util.OpSysVersionAsType = Core.Util.TypeOS.WindowsXP Or Core.Util.OpSysVersionAsType = Core.Util.TypeOS.Windows2000 Then

                    ' Example: C:\Documents and Settings\User1\Local Settings\History splits into
                    ' C:, Documents and Settings, User1, Local Settings and History, so
                    ' TargetDirectory becomes C:\Documents and Settings, the parent of all
                    ' profiles. At least five parts are required.
                    HistoryPath = CStr(Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\").GetValue("History")).Split("\")
                    Me.TargetDirectory = HistoryPath(0) & "\" & HistoryPath(1)

                ElseIf Core.Util.OpSysVersionAsType = Core.Util.TypeOS.Windows98 Or Core.Util.OpSysVersionAsType = Core.Util.TypeOS.Windows98SE Or Core.Util.OpSysVersionAsType = Core.Util.TypeOS.WindowsME Then

                    ' On 98, 98SE and ME the Windows directory is searched; on any other OS
                    ' TargetDirectory keeps its earlier value.
                    Me.TargetDirectory = Environment.GetEnvironmentVariable("windir")

                End If

                If Not Directory.Exists(Me.TargetDirectory) Then
                    RaiseEvent CheckPoint("DONE", False)
                    MsgBox("No history folder exists. Scan Aborted.")
                    Exit Sub
                End If


                ' Each subfolder of the target is treated as one profile.
                Dim strFiles As String() = Directory.GetDirectories(Me.TargetDirectory)

                For Each t In strFiles
                    RaiseEvent CheckPoint("Scanning " & t & " ...", False)

                    If Core.Util.OpSysVersionAsType() = Core.Util.TypeOS.WindowsXP Or Core.Util.OpSysVersionAsType() = Core.Util.TypeOS.Windows2000 Then

                        ' Rebuilds this profile's path from parts 3 and 4, e.g. C:\Documents and
                        ' Settings\User2\Local Settings\History\History.IE5.
                        s = t & "\" & HistoryPath(3) & "\" & HistoryPath(4) & "\History.IE5"

                        If Directory.Exists(s) Then

                            Dim ParsedDir() As String = s.Split("\")

                            Try
                                ReDim Preserve arrUsers(UBound(arrUsers) + 1)
                            Catch
                                ReDim Preserve arrUsers(0)
                            End Try

                            ' Part 2 of that path is the profile folder name, e.g. User2.
                            arrUsers(UBound(arrUsers)) = ParsedDir(2)
                        End If
                    End If

                    ' The search runs for every profile, whether or not a user was recorded for
                    ' it.
                    RecurseFilesAndFolders(t, SearchString)

                Next

                If IsNothing(index) Then
                    MsgBox("No Index.dat files found. Scan Aborted.")
                    RaiseEvent CheckPoint("DONE", False)
                    Exit Sub
                End If

                RaiseEvent CheckPoint("Creating report file ...", False)
                CreateHtmFile()

            Else           'MODE = DUMB

                If Not System.IO.Directory.Exists(Me.TargetDirectory) Then

                    ' A target that is not a folder may be a single file, which is processed
                    ' whatever its name.
                    If Not System.IO.File.Exists(Me.TargetDirectory) Then

                        MsgBox("No valid data found. Scan Aborted.")
                        RaiseEvent CheckPoint("DONE", False)
                        Exit Sub

                    Else

                        ReDim Preserve arrFiles(0)
                        arrFiles(0) = Me.TargetDirectory

                        RaiseEvent CheckPoint("Creating report file ...", False)

                        CreateHtmFile()

                    End If

                Else
                    SearchString = "index.dat$"
                    RecurseFilesAndFolders(Me.TargetDirectory, SearchString)

                    If IsNothing(index) Then
                        RaiseEvent CheckPoint("DONE", False)
                        MsgBox("No Index.dat files found. Scan Aborted.")
                        Exit Sub
                    End If

                    RaiseEvent CheckPoint("Creating report file ...", False)

                    CreateHtmFile()

                End If

            End If

            ' Reached only by the successful paths; the early exits above skip both the report
            ' file and the database row.
            FileData.Param = CreateReport(ReportBody.ToString, FileData.sInfo.Encrypt)

            RaiseEvent CheckPoint("DONE", False)

        End Sub

        '******************************************** RecurseFilesAndFolders ***********************************************************
        'Description:   Given a starting directory, this function recursivly works its way through subdirectories.  Finds specified 
        '               files using a Regular Expression.  
        '*******************************************************************************************************************************
        ' 
        Public Sub RecurseFilesAndFolders(ByVal oRoot As String, ByVal sFileEval As String)
            RaiseEvent CheckPoint("Searching " & oRoot & " ...", False)

            Dim oFile As String            'FILE
            Dim oSubRoot As String         'SUBFOLDER OF ORIGINAL
            Dim oRegex As New System.Text.RegularExpressions.Regex(sFileEval, RegexOptions.IgnoreCase)

            ' The search string must always fit this criteria.
            ' If the sFileEval var is empty, it is skipped. 
            '   IMPORTANT for recursive qualities, especially 
            '   with tried, but inaccessable files.
            ' REGEX provides Wildcard functionallity.
            If sFileEval <> "" Then

                ' One Try covers both loops, so an error listing a folder's files or subfolders
                ' silently abandons the rest of that folder and everything below it.
                Try
                    For Each oFile In System.IO.Directory.GetFiles(oRoot)

                        If oRegex.IsMatch(System.IO.Path.GetFileName(oFile)) Then

                            Try

                                ' ReDim Preserve copies the array on every match. On the first
                                ' match, UBound of Nothing throws and the Catch creates slot 0.
                                ReDim Preserve arrFiles(UBound(arrFiles) + 1)

                            Catch

                                ReDim Preserve arrFiles(0)

                            End Try

                            arrFiles(UBound(arrFiles)) = oFile

                            index = 1

                        End If

                    Next

                    For Each oSubRoot In System.IO.Directory.GetDirectories(oRoot)
                        ' Depth-first with the same pattern, so arrFiles lists files in walk
                        ' order.
                        RecurseFilesAndFolders(oSubRoot, sFileEval)
                    Next

                Catch ex As Exception
                End Try
            End If

        End Sub

        '******************************************** CreateHtmFile ********************************************************************
        'Description:   Given one or more tracking files, iterates through and extracts links and cookie info.
        '*******************************************************************************************************************************

        Public Sub CreateHtmFile()

            ' Created relative to the current directory, independently of ReportDirectory.
            If Not System.IO.Directory.Exists("reports/") Then
                System.IO.Directory.CreateDirectory("reports/")
            End If

            Dim sTempFile As String
            Dim TempBinary As Object

            Dim n As String

            RaiseEvent CheckPoint("Creating Report ... ", False)

            ReportBody.Append("<table " & Me.CellPadding & " " & Me.CellSpacing & "><tr><td><b>Fenredex Index.dat Extraction Report<b> - Created " & Date.Now & "</td></tr>")
            ReportBody.Append("<tr><td><b>Report Group / Case Tag: </b>" & FileData.ActiveReportGroup & "</td></tr>")
            ReportBody.Append("<tr><td><b>Target Directory: </b>" & Me.TargetDirectory & "</td></tr>")
            If Me.IsDated Then
                ReportBody.Append("<tr><td><b>Tagged Date Range: </b>" & Me.StartDate & " - " & Me.EndDate & "</td></tr>")
            Else
                ReportBody.Append("<tr><td><b>Tagged Date Range: </b>N/A</td></tr>")
            End If
            If Me.IsTagged Then
                ReportBody.Append("<tr><td><b>Tagged Keywords: </b>" & Me.Keywords & "</td></tr>")
            Else
                ReportBody.Append("<tr><td><b>Tagged Keywords: </b>N/A</td></tr>")
            End If

            ReportBody.Append("<tr><td><b>Description / Notes: </b>" & Me.Description & "</td></tr>")

            'NOT SO ELEGANT PART
            Try
                ' In Dumb mode, or when no user was found, arrUsers is Nothing. UBound then throws
                ' and the whole user section is skipped.
                ReportBody.Append("<tr><td><b>" & (UBound(arrUsers) + 1).ToString & " Users detected in scanned files:</b></td></tr>")
                For Each n In arrUsers
                    ReportBody.Append("<tr><td>" & n & "</td></tr>")
                Next
            Catch ex As Exception
            End Try

            ReportBody.Append("<tr><td><b>Listing of tracking files:</b></td></tr>")

            For Each n In arrFiles
                ' Each entry links to the anchor that FindLinks writes for the same path, so
                ' clicking a file name jumps to its links.
                ReportBody.Append("<tr><td><a href=" & Chr(34) & "#" & n & Chr(34) & ">" & n & "</a></td></tr>")

            Next

            ReportBody.Append("<tr><td><br></td></tr><tr><td><b>User - Date - Content<b></td></tr>")

            GetTimeZoneBias()
            For Each n In arrFiles
                RaiseEvent CheckPoint("Processing " & n & "...", False)

                ' Every file passes through this one temp path. When TMP is unset, appending an
                ' empty string turns Nothing into empty text, and Path.Combine yields vfs.tmp in
                ' the current directory.
                sTempFile = Path.Combine(System.Environment.GetEnvironmentVariable("TMP") & "", "vfs.tmp")

                '++++++++++++++++++++++++++++++++
                System.IO.File.Copy(n, sTempFile, True)
                ' ReadBinaryFile returns the raw bytes, and RSBinaryToString turns them into one
                ' string through an ADO long-text field, so FindLinks can search the file as text.
                TempBinary = RSBinaryToString(ReadBinaryFile(sTempFile))

                FindLinks("URL ", CStr(TempBinary), n)
                ' FindCookies reads the temp copy again as text itself rather than reusing
                ' TempBinary.
                FindCookies(sTempFile)
                Try
                    System.IO.File.Delete(sTempFile)
                Catch ex As Exception
                    MsgBox("Could not delete all temp files.")
                End Try
            Next
            ReportBody.Append("<tr><td><b>End of Report</b></td></tr></table></body></html>")
            If System.IO.File.Exists(sTempFile) Then System.IO.File.Delete(sTempFile)
        End Sub

        ''' <summary>
        ''' When the value comes back as an array, rebuilds the number little-endian: each element
        ''' is multiplied by 256 to the power of its position. Example: elements 44, 1, 0, 0 give 44
        ''' + 256 = 300. Any other type leaves nBias unchanged.
        ''' </summary>
        Private Sub GetTimeZoneBias()
            Dim x, y As Object
            y = Registry.LocalMachine.GetValue("System\CurrentControlSet\Control\TimeZoneInformation\ActiveTimeBias")

            If UCase(TypeName(y)) = "LONG" Then
                nBias = y

            ElseIf UCase(TypeName(y)) = "VARIANT()" Then
                nBias = 0
                For x = 0 To UBound(y)
                    nBias = nBias + (y(x) * 256 ^ (x))
                Next
            End If

        End Sub

        ''' <summary>
        ''' Returns the text from TypeStr up to the next EndStr after it, with or without TypeStr.
        ''' Example: MainStr ab~U:joe@x rest, TypeStr ~U:, EndStr a space, IncludeFront False gives
        ''' start 5 and end 10, so the result is joe@x. If no EndStr follows, the length goes
        ''' negative and Substring throws.
        ''' </summary>
        Private Function DataFromType(ByVal MainStr As String, ByVal TypeStr As String, ByVal EndStr As String, ByVal IncludeFront As Boolean) As String
            Dim strTemp As String
            If IncludeFront Then
                strTemp = MainStr.Substring(MainStr.IndexOf(TypeStr), MainStr.IndexOf(EndStr, MainStr.IndexOf(TypeStr)) - MainStr.IndexOf(TypeStr))
            Else
                strTemp = (MainStr.Substring(MainStr.IndexOf(TypeStr) + TypeStr.Length, MainStr.IndexOf(EndStr, MainStr.IndexOf(TypeStr) + TypeStr.Length) - (MainStr.IndexOf(TypeStr) + TypeStr.Length)))
            End If
            Return strTemp
        End Function

        ''' <summary>
        ''' Writes one file's section: an anchored header row, then parsed rows for each occurrence
        ''' of strMatchPattern. When the Client UrlCache text is absent, it writes the whole text
        ''' HTML-encoded instead, with line breaks as &lt;br&gt;.
        ''' </summary>
        Private Sub FindLinks(ByVal strMatchPattern As String, ByVal strPhrase As String, ByVal file As String)
            ' The file arrangement is vital in the source file to make this portion work.

            Dim l As Object
            Dim Cont As Integer
            Dim s As String

            Dim found As String
            Dim str1(3) As String
            Dim alt As Boolean
            Dim strCache As String = "Client UrlCache"
            Cont = 0
            alt = True

            ReportBody.Append("<tr><td><br></td></tr><tr bgcolor=" & Me.HeaderColor & "><td>Links located in: <b><a name=" & Chr(34) & file & Chr(34) & ">" & file & "</a></b></td></tr>")

            If Regex.IsMatch(strPhrase, strCache) Then
                ' Text containing ~U, Content-Type: and ETag: together is parsed with the cache
                ' layout; any other UrlCache file uses the history layout in the Else branch.
                If Regex.IsMatch(strPhrase, "~U") And Regex.IsMatch(strPhrase, "Content-Type:") And Regex.IsMatch(strPhrase, "ETag:") Then
                    ReportBody.Append("<tr><td>This is a cache file.</td></tr>")

                    Dim rgx As New System.Text.RegularExpressions.Regex(strMatchPattern, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
                    Dim Matches As MatchCollection = rgx.Matches(strPhrase)

                    For Each urlMatch As Match In Matches
                        Cont = Cont + 1
                        found = ""
                        Dim UrlHit As Boolean = False

                        RaiseEvent CheckPoint("Processing link at " & urlMatch.Index & " (" & Cont.ToString & " of " & Matches.Count.ToString & ")", True)
                        ' Everything from one character past the match onward; the fields below
                        ' are searched within it.
                        s = strPhrase.Substring(urlMatch.Index + 1)
                        If s <> "" Then 'Checks to skip last entry of binary range file, which is either a blank of page break.
                            Dim RequestedFileTime As DateTime
                            Try

                                ' The 8 characters 16 past the match start are read as a
                                ' little-endian 64-bit FILETIME. AsciiToHex gives their codes as
                                ' two-digit hex, and the reversed order builds the halves: codes
                                ' 00 80 3E D5 DE B1 9D 01 give hi 019DB1DE and lo D53E8000.
                                l = AsciiToHex(Mid(strPhrase, urlMatch.Index + 1 + 16, 8))
                                RequestedFileTime = ConvertDate( _
                                l(7) & l(6) & l(5) & l(4), l(3) & l(2) & l(1) & l(0))
                                ' Extracts three fields: the user from ~U: to the next space, the
                                ' URL from http to the next HTTP (keeping the http prefix), and
                                ' the content type from Content-Type: to the next space.
                                str1(0) = CleanString(DataFromType(s, "~U:", " ", False))
                                str1(1) = CleanString(DataFromType(s, "http", "HTTP", True))
                                str1(2) = CleanString(DataFromType(s, "Content-Type: ", " ", False))

                                ' The content type can run into the next header when no space
                                ' separates them, so it is cut at the first of these markers found
                                ' past position 0.
                                Dim carray As String() = {"Content-", "Transfer-", "ETag:", "~U:", "X-Junk:", "X-Cache:"}

                                For Each c As String In carray
                                    If str1(2).IndexOf(c) > 0 Then
                                        str1(2) = str1(2).Substring(0, str1(2).IndexOf(c))
                                        Exit For
                                    End If
                                Next

                                ' Likewise, the user name is cut before any adjoining URL text.
                                If str1(0).IndexOf("URL") > 0 Then
                                    str1(0) = Left(str1(0), str1(0).IndexOf("URL"))
                                End If

                                If alt = True Then
                                    found = found & "<tr bgcolor=" & Me.AlternateColor & ">"
                                Else
                                    found = found & "<tr>"
                                End If

                                'STEP ONE - Does index address have reasonable date?
                                If RequestedFileTime.Year < Year(New Date(1975, 1, 1, 0, 0, 0)) Then
                                    ' Dates below the year cut-off, including ConvertDate's
                                    ' failure fallback, are shown as unreadable. The range and
                                    ' keyword tests are skipped, so such a row is never relevant.
                                    found = found & "<td>" & HtmlText(str1(0)) & " - Date Not Readable - " & HtmlText(str1(2)) & " - " & HtmlText(str1(1)) & "</td></tr>"
                                    GoTo 100
                                End If

                                'STEP TWO - Is date within parameters
                                'FALSE = Out of bounds, continue checking evidence
                                If CheckTargetTime(RequestedFileTime) And Me.IsDated Then
                                    ' A date inside the range makes the row relevant even without
                                    ' a keyword; the URL is additionally highlighted when a
                                    ' keyword also matches.
                                    UrlHit = True

                                    'STEP THREE - Does date coincide with presence of keywords, or is it relevant if it falls in the range regardless.
                                    If CheckforKeywords(str1(1)) And Me.IsTagged Then
                                        found = found & "<td>" & HtmlText(str1(0)) & " - <font color=" & Me.Highlight & ">" & RequestedFileTime & "</font> - " & HtmlText(str1(2)) & " - <font color=" & Me.Highlight & ">" & HtmlText(str1(1)) & "</font></td></tr>"
                                    Else
                                        found = found & "<td>" & HtmlText(str1(0)) & " - <font color=" & Me.Highlight & ">" & RequestedFileTime & "</font> - " & HtmlText(str1(2)) & " - " & HtmlText(str1(1)) & "</td></tr>"
                                    End If

                                ElseIf CheckforKeywords(str1(1)) And Me.IsTagged Then
                                    ' Outside the range, or with IsDated off, a keyword in the URL
                                    ' alone makes the row relevant.
                                    UrlHit = True
                                    found = found & "<td>" & HtmlText(str1(0)) & " - " & RequestedFileTime & " - " & HtmlText(str1(2)) & " - <font color=" & Me.Highlight & ">" & HtmlText(str1(1)) & "</font></td></tr>"

                                Else
                                    found = found & "<td>" & HtmlText(str1(0)) & " - " & RequestedFileTime & " - " & HtmlText(str1(2)) & " - " & HtmlText(str1(1)) & "</td></tr>"

                                End If

                            Catch x As Exception
                                ' An error discards the partial row and substitutes an error row,
                                ' which still passes through the filters below.
                                If alt Then
                                    found = "<tr bgcolor=" & Me.AlternateColor & ">"
                                Else
                                    found = "<tr>"
                                End If
                                found = found & "<td><font color=red><b>Error Processing Link: " & x.Message & "</b></font></td></tr>"
                            End Try
100:                        If (found.IndexOf("LEAK") < 0 And found.IndexOf("REDR") < 0) _
                        Then
                                ' Rows whose built text contains LEAK or REDR anywhere never reach
                                ' this point. The rest are kept, or kept only when relevant, and
                                ' the shade flips for each row kept.
                                If Me.OnlyShowRelevant Then
                                    If UrlHit = True Then
                                        ReportBody.Append(found)
                                        alt = Not alt
                                    End If
                                Else
                                    ReportBody.Append(found)
                                    alt = Not alt
                                End If

                            End If
                        End If
                    Next
                Else

                    Dim rgx As New System.Text.RegularExpressions.Regex(strMatchPattern, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
                    Dim Matches As MatchCollection = rgx.Matches(strPhrase)
                    For Each urlMatch As Match In Matches
                        Cont = Cont + 1
                        Dim UrlHit As Boolean = False
                        found = ""
                        RaiseEvent CheckPoint("Processing link at " & urlMatch.Index & " (" & Cont.ToString & " of " & Matches.Count.ToString & ")", True)
                        Try
                            ' History layout: the entry follows the first colon-space at or after
                            ' the match, as user@address ending at a NUL. l holds that 1-based
                            ' position here and is reused as the byte array below.
                            l = InStr(urlMatch.Index + 1, strPhrase, ": ")
                            If l <> 0 Then
                                ' Split replaces str1 with a new array. Text without @ has no
                                ' second element, so the next access throws and produces an error
                                ' row.
                                str1 = Split(Mid(strPhrase, l + 2), "@")
                                If str1(0) = "" Then
                                    str1(0) = "User Not Defined"
                                End If
                                ' Keeps everything up to and including the first NUL. With no NUL,
                                ' InStr gives 0, s is empty and the row reads Malformed Link.
                                ' Example: User1@ followed by an address and a NUL gives user
                                ' User1 and s the address plus that NUL.
                                s = Left(str1(1), InStr(str1(1), Chr(0)))
                                If s = "" Then
                                    s = "Malformed Link"
                                End If

                                ' Same FILETIME decoding as the cache layout, taken 16 characters
                                ' past the match.
                                l = AsciiToHex(Mid(strPhrase, urlMatch.Index + 1 + 16, 8))
                                Dim LinkTime As DateTime = ConvertDate( _
                                l(7) & l(6) & l(5) & l(4), l(3) & l(2) & l(1) & l(0))

                                If alt = True Then
                                    found = found & "<tr bgcolor=" & Me.AlternateColor & ">"
                                Else
                                    found = found & "<tr>"
                                End If

                                If LinkTime.Year < Year(New Date(1975, 1, 1, 0, 0, 0)) Then
                                    found = found & "<td>" & HtmlText(str1(0)) & " - Date Not Readable - " & HtmlText(s) & "</td></tr>"

                                ElseIf CheckTargetTime(LinkTime) And Me.IsDated Then
                                    UrlHit = True
                                    If CheckforKeywords(s) And Me.IsTagged Then
                                        found = found & "<td>" & HtmlText(str1(0)) & " - <font color=" & Me.Highlight & ">" & LinkTime & "</font> - <font color=" & Me.Highlight & ">" & HtmlText(s) & "</font></td></tr>"
                                    Else
                                        found = found & "<td>" & HtmlText(str1(0)) & " - <font color=" & Me.Highlight & ">" & LinkTime & "</font> - " & HtmlText(s) & "</td></tr>"
                                    End If

                                ElseIf CheckforKeywords(s) And Me.IsTagged Then
                                    UrlHit = True
                                    found = found & "<td>" & HtmlText(str1(0)) & " - " & LinkTime & " - <font color=" & Me.Highlight & ">" & HtmlText(s) & "</font></td></tr>"

                                Else
                                    found = found & "<td>" & HtmlText(str1(0)) & " - " & LinkTime & " - " & HtmlText(s) & "</td></tr>"
                                End If

                            End If

                            ' When no colon-space follows the match, found stays empty; that empty
                            ' row is still appended and flips the shade unless OnlyShowRelevant is
                            ' on.
                            If Me.OnlyShowRelevant Then
                                If UrlHit = True Then
                                    ReportBody.Append(found)
                                    alt = Not alt
                                End If
                            Else
                                ReportBody.Append(found)
                                alt = Not alt

                            End If
                        Catch ex As Exception
                            ReportBody.Append("<tr><td><font color=red><b>Error Processing Link: " & ex.Message & "</b></font></td></tr>")
                        End Try
                    Next
                End If


            Else
                ReportBody.Append("<tr><td>" & Replace(HtmlText(strPhrase), vbCrLf, "<br>") & "</td></tr>")
            End If
        End Sub

        ''' <summary>
        ''' Parses hi and lo as hexadecimal via the &amp;H0 prefix, combines them as hi times 2^32
        ''' plus lo, and converts that FILETIME to local time. Any failure returns the earliest
        ''' FILETIME date instead of throwing.
        ''' </summary>
        Private Function ConvertDate(ByVal hi As Object, ByVal lo As Object) As Date
            Try
                Return Date.FromFileTime(CType("&H0" & hi, Double) * 2.0 ^ 32 + CType("&H0" & lo, Double))
            Catch x As Exception
                Return New Date(1601, 1, 1)
            End Try
        End Function

        ''' <summary>
        ''' Maps each character to the hex of its Asc code, padded to two digits, so A gives 41 and
        ''' a NUL gives 00.
        ''' </summary>
        Private Function AsciiToHex(ByVal sData) As Object      'Returns an array of the ascii values as strings i.e. "6D". 
            Dim sReturn(Len(sData) - 1) As Object
            Dim n
            For n = 1 To Len(sData)
                sReturn(n - 1) = Hex(Asc(Mid(CStr(sData), CType(n, Integer)))).PadLeft(2, "0"c)
            Next
            Return sReturn
        End Function

        ''' <summary>
        ''' Byte count of str under code page 932, used as the field size when a string is turned
        ''' into binary.
        ''' </summary>
        Private Function LenB(ByVal str As String) As Integer
            Return System.Text.Encoding.GetEncoding(932).GetByteCount(str)
        End Function

        ''' <summary>
        ''' Writes the string plus a trailing NUL into a long binary ADO field sized by LenB, then
        ''' reads that many bytes back. An empty string leaves RetVal unset.
        ''' </summary>
        Private Function MultiByteToBinary(ByVal MultiByte) As Object

            Dim RetVal, Length, RStream
            RStream = CreateObject("ADODB.Recordset")

            Length = LenB(MultiByte)

            If Length > 0 Then

                RStream.Fields.Append("mBinary", 205, Length)
                RStream.Open()
                RStream.AddNew()
                RStream("mBinary").AppendChunk(MultiByte & Chr(0))
                RStream.Update()
                RetVal = RStream("mBinary").GetChunk(Length)
            End If

            MultiByteToBinary = RetVal

        End Function

        Private Function RSBinaryToString(ByVal xBinary) As String

            'Binary data must first be converted into a Variant byte array before using it to fill a Field object.
            Dim Binary() As Byte
            ' Strings are converted to bytes first; byte arrays such as ReadBinaryFile's result
            ' are used directly.
            If VarType(xBinary) = VariantType.String Then Binary = MultiByteToBinary(xBinary) Else Binary = xBinary

            'Fill a Field object with binary data using a Recordset object.
            Dim RS, Length

            RS = CreateObject("ADODB.Recordset")
            Length = Binary.Length

            If Length > 0 Then
                ' Appending the bytes to a long character field and reading Value back yields them
                ' as one string. Zero bytes give an empty string.
                RS.Fields.Append("mBinary", 201, Length)
                RS.Open()
                RS.AddNew()
                RS("mBinary").AppendChunk(Binary)
                RS.Update()
                RSBinaryToString = RS("mBinary").Value
            Else
                RSBinaryToString = ""
            End If

        End Function

        Private Function ReadBinaryFile(ByVal FileName) As Object

            Dim BinaryStream
            BinaryStream = CreateObject("ADODB.Stream")

            'Read binary data from a file.
            'Open the stream and get binary data from the object
            BinaryStream.Type = 1 ' adTypeBinary
            BinaryStream.Open()
            ' The whole file is loaded into memory and returned by Read.
            BinaryStream.LoadFromFile(FileName)
            Dim Data As Object
            Data = BinaryStream.Read
            BinaryStream.Close()
            Return Data
        End Function

        ''' <summary>
        ''' Lists cookie references: each Cookie: match, ignoring case, is cut from that point
        ''' through the end of the next .txt name. Relevance comes from keywords only; dates play no
        ''' part, and the rows carry no shading.
        ''' </summary>
        Private Sub FindCookies(ByVal FileName As String)
            Dim cString, Cookie As String

            Dim Matches As MatchCollection
            ' The text is cleaned before matching, so control characters between fields are
            ' already gone.
            cString = ReadNonBinaryFile(FileName)
            cString = CleanString(cString)
            Dim rgx As New System.Text.RegularExpressions.Regex("Cookie:", RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
            Matches = rgx.Matches(cString)
            For Each cookieMatch As Match In Matches
                Dim bAddToReport As Boolean = False
                Try
                    ' The +4 keeps the .txt suffix. When no .txt follows, the length is negative,
                    ' Substring throws, and the empty Catch skips that match.
                    Cookie = cString.Substring(cookieMatch.Index, cString.IndexOf(".txt", cookieMatch.Index) - cookieMatch.Index + 4)
                    If Me.IsTagged And CheckforKeywords(Cookie) Then
                        bAddToReport = True
                        Cookie = "<tr><td><font color=red>" & HtmlText(Cookie) & "</font></td></tr>"
                    Else
                        Cookie = "<tr><td>" & HtmlText(Cookie) & "</td></tr>"
                    End If

                    If Me.OnlyShowRelevant Then
                        If bAddToReport Then
                            ReportBody.Append(Cookie)
                        End If
                    Else
                        ReportBody.Append(Cookie)
                    End If
                Catch

                End Try
            Next

        End Sub

        Private Function ReadNonBinaryFile(ByVal FileName As String) As String
            Dim fStream As New System.IO.StreamReader(FileName)
            ReadNonBinaryFile = fStream.ReadToEnd
            fStream.Close()

            Return ReadNonBinaryFile

        End Function

        ''' <summary>
        ''' HTML-encodes text taken from the file, so characters such as &lt; and &amp; show
        ''' literally instead of forming markup.
        ''' </summary>
        Private Function HtmlText(ByVal value As String) As String
            Return System.Net.WebUtility.HtmlEncode(value)
        End Function

    End Class

End Module
