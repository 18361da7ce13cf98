Imports System.Drawing.Imaging

Public Class RunTests
    Inherits Workspace

    ' a folder with dated files, a picture, a subfolder and a name that holds a keyword
    Private Function MakeTarget() As String
        Dim Target As String = Path.Combine(Folder, "target")
        Directory.CreateDirectory(Path.Combine(Target, "sub", "deeper"))
        File.WriteAllText(Path.Combine(Target, "notes.txt"), "notes")
        ' The last-write time is set to fall inside the range that DateTimePicker1 and
        ' DateTimePicker2 get in the first test.
        File.SetLastWriteTime(Path.Combine(Target, "notes.txt"), New Date(2020, 5, 5, 12, 0, 0))
        File.WriteAllText(Path.Combine(Target, "secret-plan.doc"), "plan")
        Using Picture As New Bitmap(8, 8)
            Picture.Save(Path.Combine(Target, "photo.bmp"), ImageFormat.Bmp)
        End Using
        ' This file is named as a picture but is not one, so the report shows it with an error
        ' instead of a thumbnail.
        File.WriteAllText(Path.Combine(Target, "damaged.jpg"), "not a picture")
        File.WriteAllText(Path.Combine(Target, "sub", "inner.txt"), "inner")
        File.WriteAllText(Path.Combine(Target, "sub", "deeper", "deep.txt"), "deep")
        Return Target
    End Function

    Private Function LastReport() As String
        ' The newest report is the one with the highest ID, and its .htm is read from reports/.
        Return File.ReadAllText("reports/" & Query("SELECT FileName FROM Reports ORDER BY ID DESC")(0)(0) & ".htm")
    End Function

    <Fact>
    Public Sub DirectoryProfilerReportFollowsItsOptions()
        Dim Target As String = MakeTarget()
        AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        Main.TabControl1.SelectedTab = Main.TabPage1
        Main.TextBox2.Text = Target
        Main.CheckBox1.Checked = True
        Main.CheckBox2.Checked = True
        Main.CheckBox9.Checked = True
        Main.DateTimePicker1.Value = New Date(2020, 5, 1)
        Main.DateTimePicker2.Value = New Date(2020, 5, 10)
        Main.CheckBox10.Checked = True
        ' CheckBox10 with the keyword secret marks secret-plan.doc in red.
        Main.TextBox3.Text = "secret"
        Main.TextBox1.Text = "First look"
        Main.Button3.PerformClick()

        Dim Row As Object() = Query("SELECT FileName, Type, Description, [Target Directory], [Report Group] FROM Reports").Single()
        Assert.Equal({"Directory Profile", "First look", Target, "Case A"}, Row.Skip(1))
        Dim Report As String = LastReport()
        Assert.Contains("<td><font color=red>secret-plan.doc</font></td>", Report)
        ' With CheckBox9, notes.txt's last-write time falls inside the picked range and is wrapped
        ' in red. CStr gives it in the current culture's format, which the report must match.
        Assert.Contains("<font color=#FF0000>" & CStr(File.GetLastWriteTime(Path.Combine(Target, "notes.txt"))) & "</font>", Report)
        ' The picture is copied into the report's _FILES folder under a number, and the table
        ' links to it by that relative path.
        Assert.Contains("<td><img src=" & CStr(Row(0)) & "_FILES/0.bmp></img></td>", Report)
        Assert.True(File.Exists("reports/" & CStr(Row(0)) & "_FILES/0.bmp"))
        Assert.Contains("<td>damaged.jpg</td><td><font color=red>Access Denied. [", Report)
        ' a folder's table comes before the tables of its subfolders
        Dim SubTable As Integer = Report.IndexOf("<b>DIRECTORY:</b> <i>" & Path.Combine(Target, "sub") & "</i>")
        ' Starting the range at 0 also fails the test when the sub table is missing, since IndexOf
        ' then gives -1.
        Assert.InRange(SubTable, 0, Report.IndexOf("<b>DIRECTORY:</b> <i>" & Path.Combine(Target, "sub", "deeper") & "</i>"))
        Assert.Contains("<td>inner.txt</td><td> Text Document</td>", Report)
        Assert.Contains("<b>Description / Notes: </b>First look", Report)
        ' the run ends on the Reports tab with the page reset
        Assert.Same(Main.TabPage3, Main.TabControl1.SelectedTab)
        Assert.Equal(1, Main.ListView1.Items.Count)
        Assert.Equal("", Main.TextBox2.Text)
        Assert.False(Main.CheckBox1.Checked)

        ' The finished run reset the page, so the target and keyword are set again. With CheckBox5
        ' the report keeps only names holding the keyword, leaving out notes.txt and inner.txt.
        Main.TabControl1.SelectedTab = Main.TabPage1
        Main.TextBox2.Text = Target
        Main.CheckBox10.Checked = True
        Main.TextBox3.Text = "secret"
        Main.CheckBox5.Checked = True
        Main.Button3.PerformClick()
        Report = LastReport()
        Assert.Contains("secret-plan.doc", Report)
        Assert.DoesNotContain("notes.txt", Report)
        Assert.DoesNotContain("inner.txt", Report)
    End Sub
    ' index.dat contents: text parts one byte a char, and raw bytes
    Private Shared Function IndexDat(ByVal ParamArray Parts() As Object) As Byte()
        Dim Data As New List(Of Byte)
        For Each Part As Object In Parts
            If TypeOf Part Is String Then
                ' Code page 28591 (ISO-8859-1) turns each char below 256 into the byte of the same
                ' value, so the text parts land byte for byte.
                Data.AddRange(Text.Encoding.GetEncoding(28591).GetBytes(CStr(Part)))
            Else
                Data.AddRange(CType(Part, Byte()))
            End If
        Next
        Return Data.ToArray()
    End Function

    ' a URL record whose last access time (at offset 16) is Visited
    Private Shared Function UrlRecord(ByVal Visited As Long, ByVal Data As String) As Byte()
        ' The 4 bytes of "URL " and 12 zero bytes put the time at offset 16. Its 8 bytes and 16
        ' more zero bytes put Data at offset 40, and a null byte ends it.
        Return IndexDat("URL ", New Byte(11) {}, BitConverter.GetBytes(Visited), New Byte(15) {}, Data, vbNullChar)
    End Function

    ' bytes 2 and 4 of the time lie in 80-9F, which an ANSI text field holds as other chars
    Private Const VisitTime As Long = &H1D8C49512880000L

    <Fact>
    Public Sub DatExtractionReadsLinksWithTheirDatesAndCookies()
        ' Visited is VisitTime as local time, the form in which the report is expected to show it.
        Dim Visited As Date = Date.FromFileTime(VisitTime)
        Dim IndexFile As String = Path.Combine(Folder, "index.dat")
        ' The file is a 27-char header padded with 8 zero bytes, followed by two URL records and a
        ' cookie line.
        File.WriteAllBytes(IndexFile, IndexDat("Client UrlCache MMF Ver 5.2", New Byte(7) {}, _
            UrlRecord(VisitTime, "Visited: examiner@http://www.example.com/secret/page.htm"), _
            UrlRecord(&H1C00000000000000L, "Visited: guest@http://www.example.org/"), _
            "Cookie:examiner@example.com/ examiner@example[1].txt", vbNullChar))
        AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        Main.TabControl1.SelectedTab = Main.TabPage2
        Main.CheckBox6.Checked = True
        Main.TextBox4.Text = IndexFile
        Main.CheckBox7.Checked = True
        ' The range runs from the day before the visit to the day after. The first record's time
        ' falls inside it, while the far smaller time of the second record does not.
        Main.DateTimePicker3.Value = Visited.Date.AddDays(-1)
        Main.DateTimePicker4.Value = Visited.Date.AddDays(1)
        Main.CheckBox8.Checked = True
        ' With CheckBox8, secret in the examiner's URL is shown in red, next to the date that lies
        ' in the range.
        Main.TextBox5.Text = "secret"
        Main.Button5.PerformClick()

        Assert.Equal({"DAT Extraction", IndexFile, "Case A"}, Query("SELECT Type, [Target Directory], [Report Group] FROM Reports").Single())
        Dim Report As String = LastReport()
        Assert.Contains("<td>examiner - <font color=#FF0000>" & CStr(Visited) & "</font> - <font color=#FF0000>http://www.example.com/secret/page.htm</font></td>", Report)
        ' The guest row carries no red, because its time is outside the range and its URL holds no
        ' keyword.
        Assert.Contains("<td>guest - " & CStr(Date.FromFileTime(&H1C00000000000000L)) & " - http://www.example.org/</td>", Report)
        Assert.Contains("<tr><td>Cookie:examiner@example.com/ examiner@example[1].txt</td></tr>", Report)
        Assert.Same(Main.TabPage3, Main.TabControl1.SelectedTab)
    End Sub

    <Fact>
    Public Sub DatExtractionFindsCacheFilesBelowADirectory()
        ' The index.dat sits one folder below the one given in TextBox4, so the search that
        ' CheckBox4 selects has to look inside subfolders to find it.
        Dim Cache As String = Path.Combine(Folder, "profile", "Content.IE5")
        Directory.CreateDirectory(Cache)
        ' Each record's text follows a cache layout: the URL, an HTTP status, Content-Type, ETag,
        ' and the user after ~U:. The report turns this into user, date, type and URL.
        File.WriteAllBytes(Path.Combine(Cache, "index.dat"), IndexDat("Client UrlCache MMF Ver 5.2", New Byte(7) {}, _
            UrlRecord(VisitTime, "http://cache.example.com/a.gif HTTP/1.1 200 OK Content-Type: image/gif ETag: ""1"" ~U:examiner and more"), _
            UrlRecord(VisitTime, "http://cache.example.com/b.png HTTP/1.1 200 OK Content-Type: image/png ETag: ""2"" ~U:guest x")))
        AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        Main.TabControl1.SelectedTab = Main.TabPage2
        Main.CheckBox4.Checked = True
        Main.TextBox4.Text = Path.Combine(Folder, "profile")
        Main.Button5.PerformClick()

        Dim Report As String = LastReport()
        ' The report lists each index.dat it finds with an anchor named by the file's full path.
        Assert.Contains("Listing of tracking files:</b></td></tr><tr><td><a href=""#" & Path.Combine(Cache, "index.dat") & """>", Report)
        Assert.Contains("<tr><td>This is a cache file.</td></tr>", Report)
        Assert.Contains("<td>examiner - " & CStr(Date.FromFileTime(VisitTime)) & " - image/gif - http://cache.example.com/a.gif </td>", Report)
        Assert.Contains("<td>guest - " & CStr(Date.FromFileTime(VisitTime)) & " - image/png - http://cache.example.com/b.png </td>", Report)
    End Sub

    <Fact>
    Public Sub EmptyOrMissingTargetsAreRefusedBeforeARun()
        AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        Dim Messages As Integer
        ' Each message box is counted and closed with OK, so the test goes on without anyone
        ' answering it.
        Dim Refuse As Action(Of Form) = Sub(f)
                                            Messages += 1
                                            f.DialogResult = DialogResult.OK
                                        End Sub
        Main.TabControl1.SelectedTab = Main.TabPage1
        Answer(Function(f) f.GetType.Name = "MessageBoxForm", Refuse)
        ' TextBox2 is still empty, so Button3 must refuse to run.
        Main.Button3.PerformClick()
        Main.TabControl1.SelectedTab = Main.TabPage2
        Main.CheckBox6.Checked = True
        ' Button5 must refuse a path to an index.dat that does not exist.
        Main.TextBox4.Text = Path.Combine(Folder, "missing", "index.dat")
        Answer(Function(f) f.GetType.Name = "MessageBoxForm", Refuse)
        Main.Button5.PerformClick()

        Assert.Equal(2, Messages)
        Assert.Empty(Query("SELECT ID FROM Reports"))
        ' Neither refused run wrote a report or moved from TabPage2 to the Reports tab.
        Assert.Same(Main.TabPage2, Main.TabControl1.SelectedTab)
    End Sub
End Class
