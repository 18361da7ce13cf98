''' <summary>
''' Checks the Reports tab against reports written the way a run writes them. It covers which rows
''' the list shows under each filter, how deleting is held behind the Register check, and how an
''' encrypted report is turned back into HTML when opened. MakeReport writes one report into
''' reports/ for whichever case was made active beforehand. Listed reads the list back, one entry
''' per row in shown order. Each test therefore makes its cases, starts the program and opens a case
''' before writing any report.
''' </summary>
Public Class ReportTests
    Inherits Workspace

    ' writes a report of the active case as a run does, and returns its file name
    Private Shared Function MakeReport(ByVal Report As ReportGroups.GenericReport, ByVal Encrypted As Boolean) As String
        Report.ReportDirectory = "reports/"
        Report.Description = "About " & Report.ReportType
        Report.CreateReport("<p>" & Report.ReportType & "</p>", Encrypted)
        Return Report.ReportName
    End Function

    Private Shared Function Listed(ByVal Main As FileData) As String()
        ' SubItems(3) holds the type and SubItems(2) the file name, so each entry reads as the
        ' type followed by the name.
        Return Main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text & " " & i.SubItems(2).Text).ToArray()
    End Function

    <Fact>
    Public Sub ReportsListFiltersByTypeAndSession()
        AddCase("Case A")
        AddCase("Case B")
        Query("INSERT INTO Reports (FileName, Type, Created, [Report Group]) VALUES ('old', 'Directory Profile', '2020-01-01 00:00:00.000', 'Case A')")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case B")
        MakeReport(New ReportGroups.DirectoryProfiler, False)
        OpenCase(Main, "Case A")
        Dim Profile As String = MakeReport(New ReportGroups.DirectoryProfiler, False)
        ' The pause keeps the two reports' Created times apart, since they are kept to the
        ' millisecond, so the newest-first order is fixed.
        Threading.Thread.Sleep(20)
        Dim Extraction As String = MakeReport(New ReportGroups.WindexExtractor, False)
        Main.TabControl1.SelectedTab = Main.TabPage3
        Main.Button6.PerformClick()
        ' The Case B report is missing because only the active case's reports are listed, newest
        ' first.
        Assert.Equal({"DAT Extraction " & Extraction, "Directory Profile " & Profile, "Directory Profile old"}, Listed(Main))

        Main.RadioButton2.Checked = True
        Assert.Equal({"Directory Profile " & Profile, "Directory Profile old"}, Listed(Main))
        Main.CheckBox12.Checked = True
        ' CheckBox12 drops the report that was already in the table when the program started.
        Assert.Equal({"Directory Profile " & Profile}, Listed(Main))
        Main.RadioButton3.Checked = True
        Assert.Equal({"DAT Extraction " & Extraction}, Listed(Main))

        Main.ListView1.Items(0).Selected = True
        Assert.Equal("About DAT Extraction", Main.Label12.Text)
    End Sub

    <Fact>
    Public Sub DeletingReportsIsBehindTheCheckAndRemovesFilesAndRow()
        AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        Dim Name As String = MakeReport(New ReportGroups.DirectoryProfiler, False)
        File.WriteAllText("reports/" & Name & ".enc", "")
        Directory.CreateDirectory("reports/" & Name & "_FILES")
        File.WriteAllText("reports/" & Name & "_FILES/0bmp", "")
        Main.TabControl1.SelectedTab = Main.TabPage3
        Main.Button6.PerformClick()
        Main.ListView1.Items(0).Selected = True

        Dim Asked As Integer
        For Each Delete As Action In New Action() {AddressOf Main.MenuItem2.PerformClick, AddressOf Main.Button7.PerformClick}
            Answer(Of Register)(Sub(r)
                                    Asked += 1
                                    r.Close()
                                End Sub)
            Delete()
        Next
        Assert.Equal(2, Asked)
        ' Three entries in reports (the .htm, the .enc and the _FILES folder) plus the one file
        ' inside that folder make 4, so neither refused deletion removed anything.
        Assert.Equal(4, Directory.GetFileSystemEntries("reports").Length + Directory.GetFiles("reports/" & Name & "_FILES").Length)

        ' behind the check
        Assert.True(ReportGroups.GenericReport.DeleteReport(CInt(Main.ListView1.Items(0).Text), False))
        Assert.Empty(Directory.GetFileSystemEntries("reports"))
        Assert.Empty(Query("SELECT ID FROM Reports"))
    End Sub

    <Fact>
    Public Sub EncryptedReportIsOpenedBackToItsHtml()
        AddCase("Case A")
        Dim Main As FileData = StartEncrypted("Case A")
        Dim Name As String = MakeReport(New ReportGroups.DirectoryProfiler, FileData.sInfo.Encrypt)
        Assert.Equal({"reports/" & Name & ".enc"}, Directory.GetFiles("reports"))

        Main.TabControl1.SelectedTab = Main.TabPage3
        Main.Button6.PerformClick()
        Main.ListView1.Items(0).Selected = True
        Main.MenuItem1.PerformClick()

        Assert.StartsWith("<html><head><title>", File.ReadAllText("reports/" & Name & ".htm"))
        Assert.EndsWith("<p>Directory Profile</p></body></html>", File.ReadAllText("reports/" & Name & ".htm"))
        Assert.Equal(Path.Combine(Folder, "reports", Name & ".htm"), OpenedName())
    End Sub
End Class
