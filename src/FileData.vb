Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.OleDb
Imports System.Collections.Specialized

Partial Public Class FileData
    Inherits QuaraliaForm

    Private Sub LoadImages()
        PictureBox1.Image = Core.Util.GetEmbeddedImageToBitmap("ForensicScan.HEADER.PNG")
        PictureBox2.Image = Core.Util.GetEmbeddedImageToBitmap("ForensicScan.BIN_SPLASH_DARK.PNG")
        GroupBox8.BackgroundImage = Core.Util.GetEmbeddedImageToBitmap("ForensicScan.BIN_SPLASH_DARK.PNG")
    End Sub

    Private Sub SetRegistrationState()
        If Registered = False Then
            MenuItem17.Enabled = True
            LinkLabel1.Enabled = False
        End If
    End Sub

    Private Sub FileData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The database file is resolved against the current working directory when the form loads,
        ' not against the executable's folder.
        ConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.Environment.CurrentDirectory & "\_00db;"

        ' load in assembly information
        aE = New Core.AssemblyExposer(Me.GetType)

        ' set product info, initialize DLL
        rL = New Core.RegistrationLogic(aE.Product, aE.Version, aE.Company, False, 11, _
        1001001001001, 7007007007007, 123456789)
        Registered = rL.CheckReg(True)

        ' set registration control visiblity
        SetRegistrationState()

        ' load skin images
        LoadImages()

        ' load in the "effects" settings
        Try
            ' A failure here is reported, and the load continues with the current EffectsEnabled
            ' value.
            LoadEfxConfig()
        Catch e11 As Exception
            MsgBox(e11.Message)
        End Try

        ' set date boundries
        DateTimePicker1.MaxDate = Date.Today.AddDays(1)
        ' Dates later than tomorrow cannot be picked.
        DateTimePicker2.MaxDate = Date.Today.AddDays(1)
        DateTimePicker3.MaxDate = Date.Today.AddDays(1)
        DateTimePicker4.MaxDate = Date.Today.AddDays(1)

        ' establish a couple of note collections
        ReportGroupDates = New StringDictionary
        ReportGroupNotes = New StringDictionary

        ' setup the tool tip controll
        ReportToolTip = New ToolTip

        ' create necessary directories if they do not exist
        If Directory.Exists(Me.ReportDir) = False Then
            Directory.CreateDirectory(Me.ReportDir)
        End If
        If Directory.Exists(Me.ReportGroupDir) = False Then
            Directory.CreateDirectory(Me.ReportGroupDir)
        End If

        ' allocate information from reportgroups to components
        Try
            ' UpdateSecurityInfo fills sInfo, which the password check below reads. It comes first,
            ' as an exception in one call skips the calls after it.
            UpdateSecurityInfo()
            RadioButton1.Checked = True
            UpdateReportGroupMenu()
            UpdateListView()
        Catch ed As Exception
            MsgBox(ed.Message)
        End Try

        ' generate string
        Label16.Text = aE.Title & " " & aE.Version & " on " & Core.Util.OpSysVersionAsString & " " & Environment.OSVersion.Version.ToString

        ' mark as unregistered if enabled
        If Registered = False Then
            Label16.Text &= " UNREGISTERED"
        End If

        ' enforce security password (if enabled)
        If Not sInfo.Password = "" Then
            Dim gk As New GateKeeper
            ' The dialog is modal, and Load continues only after it closes.
            gk.ShowDialog(Me)
        End If

        ' sets the security status variables
        SetSecurityStatus()

        CheckCaseFileAreas()
    End Sub


    Private Sub CheckCaseFileAreas()
        ' sort out if we need to display the main tab or the search tab
        If ActiveReportGroup = "" Then
            ' With no active case, only the tab pages other than 1, 2 and 3 remain. TabPage6 is
            ' selected before the others are removed.
            Me.TabControl1.SelectedTab = Me.TabPage6
            Me.TabControl1.TabPages.Remove(Me.TabPage1)
            Me.TabControl1.TabPages.Remove(Me.TabPage2)
            Me.TabControl1.TabPages.Remove(Me.TabPage3)
        Else
            ' A count of 5 means the full tab set is already present. Otherwise the tabs are
            ' rebuilt in the fixed order 6, 3, 1, 2, 4.
            If Me.TabControl1.TabPages.Count <> 5 Then
                Me.TabControl1.TabPages.Clear()
                Me.TabControl1.TabPages.Add(Me.TabPage6)
                Me.TabControl1.TabPages.Add(Me.TabPage3)
                Me.TabControl1.TabPages.Add(Me.TabPage1)
                Me.TabControl1.TabPages.Add(Me.TabPage2)
                Me.TabControl1.TabPages.Add(Me.TabPage4)
            End If
        End If
    End Sub

    ' updates the security status in the tools menu
    Public Sub SetSecurityStatus()
        ' shows the status
        If Not sInfo.Password = "" Then
            Label17.ForeColor = Color.DodgerBlue
            Label17.Text = "Password Enforced"
            If sInfo.Encrypt = True Then
                Label8.ForeColor = Color.DodgerBlue
                Label8.Text = "Encryption Enabled"
            Else
                Label8.ForeColor = Color.Red
                Label8.Text = "Encryption Disabled"
            End If
        Else
            Label17.ForeColor = Color.Red
            Label17.Text = "Password Disabled"
            Label8.ForeColor = Color.Red
            Label8.Text = "Encryption Disabled"
        End If
    End Sub

    Private Sub FileData_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        UpdateListView()
    End Sub

    Private Sub FileData_Closed(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ' deletes a case file and its reports
    Private Sub DeleteCaseFile(ByVal GroupName As String)
        If Windows.Forms.MessageBox.Show("Deleting a case file also deletes any associated reports.  Are you sure?", "Delete Case File", Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            ' clear last case file loaded
            Me.Label11.Text = "None Specified."
            Me.Label19.Text = "None Specified."

            ' delete case detail file
            RemoveCaseDetailFile(GroupName)

            ' now our database deletion...
            Dim Cn As New OleDbConnection(ConnStr)
            Dim QueryCmd As New OleDbCommand
            Dim DeleteReports As New OleDbCommand
            Dim DeleteGroup As New OleDbCommand
            QueryCmd.Connection = Cn
            DeleteReports.Connection = Cn
            DeleteGroup.Connection = Cn

            Cn.Open()

            ' Single quotes are doubled to keep the name inside the Jet string literal. For
            ' example, Q4's becomes 'Q4''s'.
            QueryCmd.CommandText = "SELECT * FROM Reports WHERE [Report Group] = '" & Replace(GroupName, "'", "''") & "'"
            DeleteGroup.CommandText = "DELETE * FROM Groups WHERE [Group Name] = '" & Replace(GroupName, "'", "''") & "'"
            DeleteReports.CommandText = "DELETE * FROM Reports WHERE [Report Group] = '" & Replace(GroupName, "'", "''") & "'"

            Dim dr As OleDbDataReader
            dr = QueryCmd.ExecuteReader
            ' Report files are removed row by row while the rows still exist. The rows themselves
            ' are deleted afterwards.
            Do While dr.Read
                ' delete the report files
                ReportGroups.GenericReport.DeleteReport(dr("ID"), False)
            Loop
            dr.Close()

            Cn.Close()
            Cn.Open()

            ' Reports are deleted before the group row. The reader is closed first because an OLE
            ' DB connection allows no other command while a reader is open.
            DeleteReports.ExecuteNonQuery()

            Cn.Close()
            Cn.Open()

            DeleteGroup.ExecuteNonQuery()

            Cn.Close()

            UpdateReportGroupMenu()
        End If
    End Sub

    ' removes the detail file (soap or binary)
    Private Sub RemoveCaseDetailFile(ByVal GroupName As String)
        Dim DB As New OleDbConnection(ConnStr)
        Dim SQL As New OleDbCommand("SELECT [ID] FROM Groups WHERE [Group Name] = '" & Replace(GroupName, "'", "''") & "'", DB)

        DB.Open()
        Dim ID As String = SQL.ExecuteScalar
        DB.Close()

        ' ReportGroupDir is joined directly to the ID, so it must end with a path separator.
        ' Whichever of the .soap and .enc files exists is deleted.
        If System.IO.File.Exists(ReportGroupDir & ID & ".soap") = True Then
            System.IO.File.Delete(ReportGroupDir & ID & ".soap")
        End If
        If System.IO.File.Exists(ReportGroupDir & ID & ".enc") = True Then
            System.IO.File.Delete(ReportGroupDir & ID & ".enc")
        End If
    End Sub

    ' handles selecting the target directory for a case file
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dr As DialogResult
        dr = FolderBrowserDialog1.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ' handles opening the directory where reports are stored 
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' open the reports folder
        System.Diagnostics.Process.Start(System.Environment.CurrentDirectory & "/reports")
    End Sub

    ' restores content of a panel
    Private Sub RestorePanel(ByRef thisControl As Control)
        ' iterate through panel and reset all child fields
        Dim ct As Control
        For Each ct In thisControl.Controls
            ' Any control with children is treated as a container and recursed into rather than
            ' reset.
            If ct.Controls.Count > 0 Then
                ' has children
                RestorePanel(ct)
            Else
                ' does not have children
                If ct.GetType.ToString = "System.Windows.Forms.CheckBox" Then
                    ' uncheck checkboxes
                    CType(ct, CheckBox).Checked = False
                ElseIf ct.GetType.ToString = "System.Windows.Forms.TextBox" Then
                    ' clear textboxes
                    CType(ct, TextBox).Text = ""
                ElseIf ct.GetType.ToString = "System.Windows.Forms.DateTimePicker" Then
                    ' set date to today 
                    CType(ct, DateTimePicker).Value = Date.Today
                End If
            End If
        Next
    End Sub

    ' handles selecting a target directory or file
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim dr As DialogResult
        ' The mode is taken from the button's caption, which must be exactly one of these two
        ' strings.
        If Button4.Text = "Select Directory" Then
            dr = FolderBrowserDialog2.ShowDialog
            If dr = Windows.Forms.DialogResult.OK Then
                TextBox4.Text = FolderBrowserDialog2.SelectedPath
            End If
        ElseIf Button4.Text = "Select File" Then
            dr = OpenFileDialog1.ShowDialog()
            If dr = Windows.Forms.DialogResult.OK Then
                TextBox4.Text = OpenFileDialog1.FileName
            End If
        End If
    End Sub

    ' handles creating a directory profile of the target directory
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Not Directory.Exists(TextBox2.Text) Then
            MsgBox("Please select an existing target directory.")
            Exit Sub
        End If
        Dim dp As New ReportGroups.DirectoryProfiler
        dp.ReportDirectory = ReportDir
        dp.TargetDirectory = TextBox2.Text
        dp.IncludeSubDir = CheckBox1.Checked
        dp.LinkImages = CheckBox2.Checked
        dp.IsDated = CheckBox9.Checked
        dp.StartDate = DateTimePicker1.Value
        dp.EndDate = DateTimePicker2.Value
        dp.IsTagged = CheckBox10.Checked
        dp.Keywords = TextBox3.Text
        dp.OnlyShowRelevant = CheckBox5.Checked
        dp.Description = TextBox1.Text
        AddHandler dp.CheckPoint, AddressOf RunCheckPoint
        RunReport(Sub()
                      dp.GetInfo()
                      RunCheckPoint("DONE", False)
                  End Sub, TabPage1)
    End Sub

    ' handles extracting links and cookies from index.dat files
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If CheckBox3.Checked = False And Not (File.Exists(TextBox4.Text) Or Directory.Exists(TextBox4.Text)) Then
            MsgBox("Please select an existing index.dat file or directory.")
            Exit Sub
        End If
        Dim we As New ReportGroups.WindexExtractor
        If CheckBox3.Checked Then
            we.SearchMode = ReportGroups.WindexExtractor.Mode.Intelligent
        Else
            we.SearchMode = ReportGroups.WindexExtractor.Mode.Dumb
            we.TargetDirectory = TextBox4.Text
        End If
        we.ReportDirectory = ReportDir
        we.IsDated = CheckBox7.Checked
        we.StartDate = DateTimePicker3.Value
        we.EndDate = DateTimePicker4.Value
        we.IsTagged = CheckBox8.Checked
        we.Keywords = TextBox5.Text
        we.OnlyShowRelevant = CheckBox11.Checked
        we.Description = TextBox6.Text
        AddHandler we.CheckPoint, AddressOf RunCheckPoint
        RunReport(AddressOf we.StartScan, TabPage2)
    End Sub

    ' runs a report on thread t1 behind the status window, then shows the reports
    Private Sub RunReport(ByVal Job As System.Threading.ThreadStart, ByVal Page As TabPage)
        t1 = New System.Threading.Thread(Job)
        t1.Start()
        FireStatus()
        UpdateListView()
        RestorePanel(Page)
        TabControl1.SelectedTab = TabPage3
    End Sub

    ' hands a run's progress from thread t1 to the window's own thread
    Private Sub RunCheckPoint(ByVal Message As String, ByVal Append As Boolean)
        Invoke(New Action(Of String, Boolean)(AddressOf CheckPoint_Called), Message, Append)
    End Sub

    ' refreshes the report list
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        UpdateListView()

    End Sub

    ' deletes all stored reports
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Deletion is allowed only when registration checks out. The check runs again here rather
        ' than relying on Registered.
        If rL.CheckReg(True) = True Then
            If MessageBox.Show("Delete all reports?", "Confirmation", MessageBoxButtons.OKCancel, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                Dim lx As ListViewItem
                ' This walks only the rows currently shown in the list, so the type filter and the
                ' session-only filter limit what gets deleted. It is not every report in the
                ' database.
                For Each lx In Me.ListView1.Items
                    ' delete report
                    ReportGroups.GenericReport.DeleteReport(CInt(lx.Text), False)
                Next

                ' update reports folder
                UpdateListView()
            End If
        End If
    End Sub

    ' handles updating our message when the functions in ForensicScan.Core report back with progress information
    Private Sub CheckPoint_Called(ByVal Message As String, ByVal Append As Boolean)
        Try
            If Append = True Then
                ' append message
                Try
                    ' Appending keeps only the text before the first CR and puts the new message
                    ' after it. For example, "Scanning" CR LF "file a" followed by an append of
                    ' "file b" gives "Scanning" CR LF "file b".
                    ActiveStatus.MessageBox.Text = ActiveStatus.MessageBox.Text.Split(Chr(13))(0) & Chr(13) & Chr(10) & Message
                Catch
                    ' if invalid index (junk), we can just add the text
                    ActiveStatus.MessageBox.Text &= Chr(13) & Chr(10) & Message
                End Try
            Else
                ' just replace message
                ActiveStatus.MessageBox.Text = Message
            End If
        Catch
        End Try
    End Sub

    ' fires a status screen and updates it
    Private Sub FireStatus()
        ' ActiveStatus is assigned before ShowDialog, which blocks until the window closes, so
        ' CheckPoint_Called can reach it in the meantime.
        ActiveStatus = New Status
        ActiveStatus.ShowDialog(Me)
    End Sub

    ' loads in security information
    Private Sub UpdateSecurityInfo()
        Dim DB As New OleDbConnection(ConnStr)
        ' Security settings live in the single row with ID 1001001. If more rows were read, the
        ' last one would win.
        Dim SQL As New OleDbCommand("SELECT * FROM Security WHERE ID = 1001001", DB)

        DB.Open()
        Dim dr As OleDbDataReader
        dr = SQL.ExecuteReader
        Do While dr.Read
            ' decrypt password
            Try
                sInfo.Password = Core.Evvetia.DecryptPassword(dr("Hash"))
                sInfo.Encrypt = CBool(dr("Encrypt"))
            Catch
                sInfo.Password = ""
                sInfo.Encrypt = False
            End Try
        Loop
        dr.Close()
        DB.Close()

        ' sets the security status
        SetSecurityStatus()

    End Sub

    ' handles updating the config setting relating to effects
    Private Sub SetEfxConfig(ByVal SetVal As Boolean)
        Dim DB As New OleDbConnection(ConnStr)
        ' There is no WHERE clause, so every Security row is updated. Boolean.ToString gives True
        ' or False, which Jet accepts as a boolean literal.
        Dim SQL As New OleDbCommand("UPDATE Security SET [FadeEfx] = " & SetVal.ToString, DB)

        DB.Open()
        SQL.ExecuteNonQuery()
        DB.Close()

        ' The database is written first. If the update throws, the in-memory and owned-form
        ' settings stay unchanged.
        EffectsEnabled = SetVal

        ' updates all owned forms
        Dim OwnedForm As QuaraliaForm
        For Each OwnedForm In OwnedForms
            OwnedForm.EffectsEnabled = EffectsEnabled
        Next

        ' update information shared amung assemblies
        EfxEnabled = EffectsEnabled
    End Sub

    ' handles loading the config setting relating to the efx
    Private Sub LoadEfxConfig()
        Dim DB As New OleDbConnection(ConnStr)
        Dim SQL As New OleDbCommand("SELECT * FROM Security WHERE ID = 1001001", DB)

        DB.Open()
        Dim dr As OleDbDataReader
        dr = SQL.ExecuteReader
        Do While dr.Read
            ' read the effects setting
            EffectsEnabled = CBool(dr("FadeEfx"))
        Loop
        dr.Close()
        DB.Close()

        ' sets the FadeEfx checkstate on the menu
        MainMenu1.MenuItems(1).MenuItems(0).Checked = EffectsEnabled

        ' updates all owned forms
        Dim OwnedForm As QuaraliaForm
        For Each OwnedForm In OwnedForms
            OwnedForm.EffectsEnabled = EffectsEnabled
        Next

        ' update information shared amung assemblies
        EfxEnabled = EffectsEnabled

    End Sub

    ' update report groups
    Private Sub UpdateReportGroupMenu()
        ' fix reports menu (removes all children from the reportgroups menu)
        MainMenu1.MenuItems(0).MenuItems(0).MenuItems.Clear()
        Me.ListBox1.Items.Clear()
        ReportGroupDates.Clear()
        ReportGroupNotes.Clear()

        Dim ReportGroupName As String
        Dim cn As New OleDbConnection(ConnStr)
        Dim cmd As New OleDbCommand("SELECT * FROM Groups", cn)
        Dim dr As OleDbDataReader
        Try
            cn.Open()
            dr = cmd.ExecuteReader
            Do While dr.Read
                If ActiveReportGroup = dr("Group Name") Then
                    ' Only the list box text and the dictionary keys get the " [ACTIVE]" suffix.
                    ' The menu item keeps the bare group name, so ProcessReportGroupChange
                    ' receives a name that matches Groups.[Group Name].
                    ReportGroupName = dr("Group Name") & " [ACTIVE]"
                    ' adds a menu item to the select group function
                    MainMenu1.MenuItems(0).MenuItems(0).MenuItems.Add(dr("Group Name"), AddressOf ProcessReportGroupChange).Checked = True
                    Me.ListBox1.Items.Add(ReportGroupName)
                Else
                    ReportGroupName = dr("Group Name")
                    ' adds a menu item to the select group function
                    MainMenu1.MenuItems(0).MenuItems(0).MenuItems.Add(dr("Group Name"), AddressOf ProcessReportGroupChange).Checked = False
                    Me.ListBox1.Items.Add(ReportGroupName)
                End If
                If dr("Notes") = "" Then
                    ReportGroupNotes.Add(ReportGroupName, "None specified.")
                Else
                    ReportGroupNotes.Add(ReportGroupName, dr("Notes"))
                End If
                ' StringDictionary keys are case-insensitive and Add throws on a duplicate. Two
                ' groups whose names differ only in case end the loop here, and the catch below
                ' shows the error.
                ReportGroupDates.Add(ReportGroupName, dr("Created"))
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' dr is still Nothing if Open or ExecuteReader failed, so it is checked before
            ' closing.
            If Not dr Is Nothing AndAlso dr.IsClosed = False Then dr.Close()
            If cn.State <> ConnectionState.Closed Then cn.Close()
        End Try

        ' This runs even after a load error, so the tabs follow whatever ActiveReportGroup holds.
        CheckCaseFileAreas()
    End Sub

    ' doing this to be compatible with other calls to UpdateListView
    Public Overloads Sub UpdateListView()
        ' If none of the three radio buttons is checked, the list is not refreshed.
        If RadioButton1.Checked = True Then
            UpdateListView("*", CheckBox12.Checked)
        ElseIf RadioButton2.Checked = True Then
            UpdateListView("Directory Profile", CheckBox12.Checked)
        ElseIf RadioButton3.Checked = True Then
            UpdateListView("DAT Extraction", CheckBox12.Checked)
        End If
    End Sub

    Public Overloads Sub UpdateListView(ByVal Filter As String, ByVal TodayOnly As Boolean)
        ' clear listview
        Me.ListView1.Items.Clear()

        Dim cn As New OleDbConnection(ConnStr)
        Dim cmd As New OleDbCommand
        cmd.Connection = cn

        ' run query
        If Filter = "*" Then
            If TodayOnly = True Then
                ' "TodayOnly" selects reports created at or after SessionTime, not from midnight.
                ' SessionTime's text must be something Jet reads as a date inside # #.
                cmd.CommandText = "SELECT * FROM Reports WHERE [Report Group] = '" & Replace(ActiveReportGroup, "'", "''") & "' AND [Created] >= #" & SessionTime & "# ORDER BY Created DESC"
            Else
                cmd.CommandText = "SELECT * FROM Reports WHERE [Report Group] = '" & Replace(ActiveReportGroup, "'", "''") & "' ORDER BY Created DESC"
            End If
        Else
            If TodayOnly = True Then
                cmd.CommandText = "SELECT * FROM Reports WHERE [Report Group] = '" & Replace(ActiveReportGroup, "'", "''") & "' AND [Type] = '" & Replace(Filter, "'", "''") & "' AND [Created] >= #" & SessionTime & "# ORDER BY Created DESC"
            Else
                cmd.CommandText = "SELECT * FROM Reports WHERE [Report Group] = '" & Replace(ActiveReportGroup, "'", "''") & "' AND [Type] = '" & Replace(Filter, "'", "''") & "' ORDER BY Created DESC"
            End If
        End If

        Dim lx As ListViewItem
        cn.Open()
        Dim dr As OleDbDataReader
        dr = cmd.ExecuteReader

        Do While dr.Read
            ' setup listview item with all the aguements...
            lx = ListView1.Items.Add(dr("ID"))
            lx.SubItems.Add(dr("Created"))
            lx.SubItems.Add(dr("FileName"))
            lx.SubItems.Add(dr("Type"))
            lx.SubItems.Add(dr("Target Directory"))
            lx.Tag = dr("Description")
        Loop


        ' close 'er up
        dr.Close()
        cn.Close()

        ' update title of the reports tabpage
        Dim ff As String = ""
        If ActiveReportGroup <> "" Then
            ff = " - " & ActiveReportGroup
        End If
        TabPage3.Text = "Reports" & ff
    End Sub

    Private Sub ProcessReportGroupChange(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' deselect everything 
        Dim m As MenuItem
        For Each m In MainMenu1.MenuItems(0).MenuItems(0).MenuItems
            m.Checked = False
        Next

        ' mark menu item 
        CType(Sender, MenuItem).Checked = True

        Me.Text = "Fenredex Forensic Suite - " & CType(Sender, MenuItem).Text

        ActiveReportGroup = CType(Sender, MenuItem).Text
        If ActiveReportGroup = "" Then
            Me.MenuItem7.Enabled = False
            Me.MenuItem23.Enabled = False
            Me.Label18.Text = "None specified."
        Else
            Me.MenuItem7.Enabled = True
            Me.MenuItem23.Enabled = True
            Me.Label18.Text = ActiveReportGroup
        End If
        ' necessary to update which is "checked"
        UpdateReportGroupMenu()
        ' necessary to update the reports that fall under the current reportgroup
        UpdateListView()
    End Sub

    ''' <summary>
    ''' An empty name clears the active case. The menu rebuild then hides the case tabs.
    ''' </summary>
    Private Sub ProcessReportGroupChange(ByVal ReportGroup As String)
        ' deselect everything 
        Dim mx As MenuItem
        For Each mx In MainMenu1.MenuItems(0).MenuItems(0).MenuItems
            mx.Checked = False
        Next

        ActiveReportGroup = ReportGroup
        If ActiveReportGroup = "" Then
            Me.MenuItem7.Enabled = False
            Me.MenuItem23.Enabled = False
            Me.Label18.Text = "None specified."
        Else
            Me.MenuItem7.Enabled = True
            Me.Text = "Fenredex Forensic Scan - " & ReportGroup
            Me.MenuItem23.Enabled = True
            Me.Label18.Text = ActiveReportGroup
        End If
        ' necessary to update which is "checked"
        UpdateReportGroupMenu()
        ' necessary to update the reports that fall under the current reportgroup
        UpdateListView()

    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' disable functions if no items are selected
        If Me.ListView1.SelectedItems.Count <= 0 Then
            Me.ContextMenu1.MenuItems(0).Enabled = False
            Me.ContextMenu1.MenuItems(1).Enabled = False
        Else
            Me.ContextMenu1.MenuItems(0).Enabled = True
            Me.ContextMenu1.MenuItems(1).Enabled = True
        End If
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If rL.CheckReg(True) = True Then
            ' delete report
            Try
                ' Only the first selected item is deleted. The labels are cleared only when the
                ' delete succeeds.
                ReportGroups.GenericReport.DeleteReport(CInt(ListView1.SelectedItems(0).Text), True)
                Me.Label11.Text = "None specified."
                Me.Label19.Text = "None specified."
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            ' update reports folder
            UpdateListView()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'desc: open report, decrypted first when encryption is on
        Dim FileName As String = ReportDir & ListView1.SelectedItems(0).SubItems(2).Text
        If sInfo.Encrypt = True Then
            Dim Decrypter As New Core.Evvetia(sInfo.Password)
            Decrypter.Decrypt(FileName & ".enc", FileName & ".htm")
        End If
        System.Diagnostics.Process.Start(Path.GetFullPath(FileName & ".htm"))
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        'desc: edit case file
        Dim GroupName As String = ListBox1.SelectedItem
        If GroupName = ActiveReportGroup & " [ACTIVE]" Then GroupName = ActiveReportGroup
        Dim Row As Object() = GroupRow(GroupName)
        Dim ce As New CaseEdit
        ce.MyID = Row(0)
        ce.TextBox7.Text = Row(1)
        ce.TextBox8.Text = Row(3)
        ce.ShowDialog(Me)
        UpdateReportGroupMenu()
    End Sub

    ' opens the summary sheet of the active case, from its detail file or new from its row
    Public Sub OpenCaseSummarySheet()
        Dim Row As Object() = GroupRow(ActiveReportGroup)
        Dim FileName As String = ReportGroupDir & Row(0)
        Dim Sheet As ReportGroups.CoverSheet
        If sInfo.Encrypt And File.Exists(FileName & ".enc") Then
            Dim Decrypter As New Core.Evvetia(sInfo.Password)
            Decrypter.Decrypt(FileName & ".enc", FileName & ".soap")
        End If
        If File.Exists(FileName & ".soap") Then
            Sheet = Core.Communicate.GetSOAP(FileName & ".soap")
        Else
            Sheet = New ReportGroups.CoverSheet
            Sheet.ReportGroupID = Row(0)
            Sheet.ReportGroup = Row(1)
            Sheet.CreationDate = Row(2)
            Sheet.ReportGroupNotes = Row(3)
        End If
        If sInfo.Encrypt Then File.Delete(FileName & ".soap")

        Dim cs As New CaseSheet
        cs.Sheet = Sheet
        cs.FileName = FileName
        cs.ShowDialog(Me)
    End Sub

    ' reads the Groups row of a case: ID, Group Name, Created, Notes
    Private Function GroupRow(ByVal GroupName As String) As Object()
        Dim DB As New OleDbConnection(ConnStr)
        Dim SQL As New OleDbCommand("SELECT [ID], [Group Name], [Created], [Notes] FROM Groups WHERE [Group Name] = ?", DB)
        SQL.Parameters.AddWithValue("@GroupName", GroupName)
        DB.Open()
        Dim dr As OleDbDataReader = SQL.ExecuteReader
        dr.Read()
        Dim Row As Object() = {dr("ID"), dr("Group Name"), dr("Created"), dr("Notes")}
        dr.Close()
        DB.Close()
        Return Row
    End Function

End Class
