''' <summary>
''' Checks the main window's first start: that the Register dialog appears, how registration keys
''' are refused, how help topics load, and that the fade-effects setting persists. Each test queues
''' its Register answer before it shows FileData, because the dialog comes up while the window
''' starts.
''' </summary>
Public Class StartTests
    Inherits Workspace

    <Fact>
    Public Sub StartsUnregisteredOnTheCaseFilesTab()
        Dim Asked As Register = Nothing
        Answer(Of Register)(Sub(r)
                                Asked = r
                                r.Close()
                            End Sub)
        Dim Main As New FileData
        ' Showing the window creates the database file _00db and the reports and groups folders in
        ' the working folder.
        Main.Show()

        Assert.NotNull(Asked)
        Assert.EndsWith(" UNREGISTERED", Main.Label16.Text)
        ' While unregistered, only the Case Files and Help tabs remain, and the case files tab is
        ' selected.
        Assert.Same(Main.TabPage6, Main.TabControl1.SelectedTab)
        Assert.Equal({"Case Files", "Help"}, Main.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        Assert.True(File.Exists("_00db"))
        Assert.True(Directory.Exists("reports"))
        Assert.True(Directory.Exists("groups"))
    End Sub

    <Fact>
    Public Sub RegisterRefusesBadAndEmptyKeys()
        Dim Seen As New List(Of String)
        Answer(Of Register)(Sub(r)
                                ' sums of digits that 11 does not divide, a letter, nothing
                                For Each Key As String In {"111-11111-111-11", "ABC-DEFGH-IJK-LM", ""}
                                    r.TextBox1.Text = Key
                                    r.Button1.PerformClick()
                                    ' Records the message and whether Register is still visible
                                    ' after each try. All three keys must be refused with the
                                    ' window left open.
                                    Seen.Add(r.Label2.Text & " " & r.Visible)
                                Next
                                r.Close()
                            End Sub)
        Dim Main As New FileData
        Main.Show()

        Assert.Equal(Enumerable.Repeat("This key is not valid. True", 3), Seen)
        Assert.EndsWith(" UNREGISTERED", Main.Label16.Text)
    End Sub

    <Fact>
    Public Sub HelpTopicsLoadFromTheirResources()
        Dim Main As FileData = StartProgram()
        ' Selecting each topic in ListBox2 must set the group box title to that topic and load
        ' text that starts with its name.
        Main.TabControl1.SelectedTab = Main.TabPage4
        For Each Topic As String In Main.ListBox2.Items
            Main.ListBox2.SelectedItem = Topic
            Assert.Equal(Topic, Main.GroupBox10.Text)
            Assert.StartsWith(Topic, Main.RichTextBox1.Text)
        Next
    End Sub

    <Fact>
    Public Sub FadeEffectsSettingIsStoredAndReadBack()
        Dim Main As FileData = StartProgram()
        Assert.False(Main.MenuItem15.Checked)
        Main.MenuItem15.PerformClick()
        Assert.True(Main.MenuItem15.Checked)
        Main.Close()

        ' The shared flag is cleared by hand, so only the stored setting can turn it back on at
        ' the next start.
        QuaraliaForm.EfxEnabled = False
        Dim Again As FileData = StartProgram()
        Assert.True(Again.MenuItem15.Checked)
        Assert.True(Again.EffectsEnabled)
        Assert.True(QuaraliaForm.EfxEnabled)
    End Sub
End Class
