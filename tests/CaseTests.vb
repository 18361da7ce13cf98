Imports System.Reflection

Public Class CaseTests
    Inherits Workspace

    <Fact>
    Public Sub CaseCreateWritesTheCaseAndSetsTheActiveOneWhenAsked()
        Dim EmptyRefused As Boolean
        ' Answer gets these steps before ShowDialog, which does not return until the form closes.
        ' The first click comes with both fields empty, and the form must then still be visible
        ' with Label19 turned red. The second click comes with a name that holds an apostrophe.
        Answer(Of CaseCreate)(Sub(c)
                                  c.Button8.PerformClick()
                                  EmptyRefused = c.Visible AndAlso c.Label19.ForeColor = Color.Red
                                  c.TextBox7.Text = "Q4's case"
                                  c.TextBox8.Text = "Seized laptop"
                                  c.Button8.PerformClick()
                              End Sub)
        Call New CaseCreate().ShowDialog()

        Assert.True(EmptyRefused)
        ' CheckBox12 was left unticked, so the new case must not become the active one.
        Assert.Equal("", FileData.ActiveReportGroup)
        Dim Row As Object() = Query("SELECT [Group Name], Notes, Created FROM Groups").Single()
        Assert.Equal({"Q4's case", "Seized laptop"}, Row.Take(2))
        ' Created is read back from the text the OleDb classes store dates in. The one-minute
        ' window allows for the time the dialog took.
        Assert.InRange(CDate(Row(2)), Date.Now.AddMinutes(-1), Date.Now)

        Answer(Of CaseCreate)(Sub(c)
                                  c.TextBox7.Text = "Second"
                                  c.CheckBox12.Checked = True
                                  c.Button8.PerformClick()
                              End Sub)
        Call New CaseCreate().ShowDialog()
        ' Ticking CheckBox12 made Second the active case, and the first row is still there, so
        ' Groups holds two.
        Assert.Equal("Second", FileData.ActiveReportGroup)
        Assert.Equal(2, Query("SELECT ID FROM Groups").Count)
    End Sub

    <Fact>
    Public Sub EditCaseFillsInTheSelectedCaseAndWritesIt()
        Dim ID As Long = AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        ' After OpenCase the list shows Case A with an [ACTIVE] suffix, so that item is the one
        ' selected before the edit menu is used.
        Main.ListBox1.SelectedItem = "Case A [ACTIVE]"
        Dim Shown As String = Nothing
        Dim EmptyRefused As Boolean
        Answer(Of CaseEdit)(Sub(c)
                                ' The dialog's ID and both text boxes are captured before anything
                                ' changes, to show that the dialog opened filled in from the
                                ' selected case.
                                Shown = c.MyID & " " & c.TextBox7.Text & " " & c.TextBox8.Text
                                c.TextBox7.Text = ""
                                c.Button8.PerformClick()
                                EmptyRefused = c.Visible AndAlso c.Label19.ForeColor = Color.Red
                                c.TextBox7.Text = "Case B"
                                c.TextBox8.Text = "New notes"
                                c.Button8.PerformClick()
                            End Sub)
        Main.MenuItem22.PerformClick()

        ' AddCase gives each case the notes "Notes of " followed by its name, which the label test
        ' below also relies on.
        Assert.Equal(ID & " Case A Notes of Case A", Shown)
        Assert.True(EmptyRefused)
        Assert.Equal({"Case B", "New notes"}, Query("SELECT [Group Name], Notes FROM Groups").Single())
        Assert.Contains("Case B", Main.ListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub RemovingACaseIsBehindTheCheckAndDeletesItsReportsAndSheet()
        Dim ID As Long = AddCase("Q4's case")
        AddCase("Other")
        ' Two reports belong to the case being removed and one belongs to Other, so the test can
        ' check that the other case's report is left alone.
        For Each Report As String() In {New String() {"r1", "Q4's case"}, New String() {"r2", "Q4's case"}, New String() {"r3", "Other"}}
            ' The Created literal uses the layout the OleDb classes keep dates in (year first,
            ' down to milliseconds). The two values fill the ? marks in order.
            Query("INSERT INTO Reports (FileName, Type, Created, [Report Group]) VALUES (?, 'Directory Profile', '2026-01-02 03:04:05.000', ?)", Report(0), Report(1))
        Next
        Dim Main As FileData = StartProgram()
        ' Each kind of file the removal must cover is made here: an .htm, an .enc, a _FILES folder
        ' with a file inside, and the case's .soap sheet. r3.htm belongs to Other and must
        ' survive.
        File.WriteAllText("reports/r1.htm", "")
        File.WriteAllText("reports/r2.enc", "")
        Directory.CreateDirectory("reports/r2_FILES")
        File.WriteAllText("reports/r2_FILES/0bmp", "")
        File.WriteAllText("reports/r3.htm", "")
        File.WriteAllText("groups/" & ID & ".soap", "")

        Dim Asked As Boolean
        ' Closing the Register form without passing it must stop the removal, which the unchanged
        ' count of three reports shows.
        Answer(Of Register)(Sub(r)
                                Asked = True
                                r.Close()
                            End Sub)
        Main.ListBox1.SelectedItem = "Q4's case"
        Main.MenuItem12.PerformClick()
        Assert.True(Asked)
        Assert.Equal(3, Query("SELECT ID FROM Reports").Count)

        ' behind the check
        AnswerMessage(DialogResult.OK)
        ' DeleteCaseFile is non-public, so reflection reaches it to run the removal without the
        ' Register form.
        GetType(FileData).GetMethod("DeleteCaseFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {"Q4's case"})

        Assert.Equal({"Other"}, Query("SELECT [Group Name] FROM Groups").Select(Function(r) r(0)))
        Assert.Equal({"r3"}, Query("SELECT FileName FROM Reports").Select(Function(r) r(0)))
        ' Only Other's report file is left; r1.htm, r2.enc and the r2_FILES folder with its
        ' content are gone.
        Assert.Equal({"reports/r3.htm"}, Directory.GetFileSystemEntries("reports"))
        Assert.Empty(Directory.GetFiles("groups"))
        Assert.Equal({"Other"}, Main.ListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ClearingTheCaseSelectionKeepsTheCaseLabels()
        AddCase("Case A")
        Dim Main As FileData = StartProgram()
        Main.TabControl1.SelectedTab = Main.TabPage6
        Main.ListBox1.SelectedItem = "Case A"
        ' Selecting a case on TabPage6 fills Label11 with its notes and Label19 with a created
        ' text, which is kept for the comparison below.
        Assert.Equal("Notes of Case A", Main.Label11.Text)
        Dim Created As String = Main.Label19.Text

        ' as the list rebuilt by a double-click does
        Main.ListBox1.SelectedIndex = -1
        Assert.Equal("Notes of Case A", Main.Label11.Text)
        Assert.Equal(Created, Main.Label19.Text)
    End Sub

    <Fact>
    Public Sub CaseSheetIsSavedReadBackAndTurnedIntoTheCoverPage()
        Dim ID As Long = AddCase("Case A")
        Dim Main As FileData = StartProgram()
        OpenCase(Main, "Case A")
        ' The sheet is filled in and saved with Button1. TextBox7 holds two lines so that the list
        ' on the cover page can be checked.
        Answer(Of CaseSheet)(Sub(s)
                                 s.TextBox2.Text = "Operator One"
                                 s.TextBox7.Text = "Tool A" & vbCrLf & "Tool B"
                                 s.TextBox8.Text = "Nothing found."
                                 s.Button1.PerformClick()
                                 s.Close()
                             End Sub)
        Main.MenuItem23.PerformClick()
        Assert.True(File.Exists("groups/" & ID & ".soap"))

        Dim ReadBack As String = Nothing
        ' Opening the sheet again must show what was saved, with Label1 naming the case and its
        ' creation. Button2 then builds the cover page.
        Answer(Of CaseSheet)(Sub(s)
                                 ReadBack = s.TextBox2.Text & "|" & String.Join(",", s.TextBox7.Lines) & "|" & s.TextBox8.Text & "|" & s.Label1.Text
                                 s.Button2.PerformClick()
                                 s.Close()
                             End Sub)
        Main.MenuItem23.PerformClick()

        Assert.StartsWith("Operator One|Tool A,Tool B|Nothing found.|Case A - created ", ReadBack)
        Dim Cover As String = File.ReadAllText("temp.htm")
        Assert.Contains("<td>Operator One</td>", Cover)
        Assert.Contains("<ul><li>Tool A<li>Tool B</li></ul>", Cover)
        Assert.Contains("<td>Case A</td>", Cover)
        Assert.Contains("<td>Notes of Case A</td>", Cover)
        Assert.DoesNotContain("_Tag", Cover)
        Assert.Equal(Path.Combine(Folder, "temp.htm"), OpenedName())
    End Sub
End Class
