' Event handlers and state for a Windows Forms window that manages cases (report groups), lists
' saved reports, sets search filters, shows help topics and opens security settings. The checkbox
' handlers switch filter inputs on and off, and CheckBox6, CheckBox4 and CheckBox3 act as mutually
' exclusive choices for the start location. A case picked in ListBox1 goes to
' ProcessReportGroupChange. The open case is recognised by comparing the list text with
' ActiveReportGroup plus " [ACTIVE]". Closing a case clears ActiveReportGroup before the list view
' and the report group menu are rebuilt, so both redraw with no active case.
Imports System.Math
Imports System.Security
Imports System.Security.Cryptography
Imports System.Xml.Xsl

Imports Microsoft.Win32

Imports System.Runtime.Serialization.Formatters.Soap

Partial Public Class FileData
    Inherits QuaraliaForm

    ''' <summary>
    ''' Shows the Tag of the first selected row in Label12 and gives the list view a tooltip made of
    ''' "header: value" lines. The event also fires when the selection is cleared, and
    ''' SelectedItems.Item(0) then throws; the empty Catch absorbs this and the old label and
    ''' tooltip stay.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        'desc: selection changed event for listview - provides tooltip 
        ' on selected
        Try
            Dim tmp As String
            Dim Column As Integer
            Dim subItem As Windows.Forms.ListViewItem.ListViewSubItem

            Label12.Text = CStr(ListView1.SelectedItems.Item(0).Tag)

            tmp = ""
            Column = 0
            ' Column pairs each subitem with the header at the same position. For example, headers
            ' "Name" and "Size" with values "a.txt" and "12" build "Name: a.txt" CRLF "Size: 12"
            ' CRLF, and Trim then removes the trailing CRLF.
            For Each subItem In ListView1.SelectedItems.Item(0).SubItems
                tmp = tmp & ListView1.Columns(Column).Text & ": " & subItem.Text & (vbCr & vbLf)
                Column += 1
            Next subItem
            ' RemoveAll clears every control's text on this ToolTip, so only the newly built text
            ' is left, attached to the sender.
            ReportToolTip.RemoveAll()
            ReportToolTip.SetToolTip(sender, tmp.Trim)
        Catch
        End Try
    End Sub

    Private Sub ListView1_MouseOver(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.MouseHover

    End Sub

    ''' <summary>
    ''' The siblings are unchecked first, because unchecking CheckBox4 runs its Else branch, which
    ''' disables TextBox4 and hides Button4. The lines after it must run later to enable the box
    ''' again and to show Button4 as a file picker.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        'desc: file checkbox
        If CheckBox6.Checked = True Then
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            TextBox4.Enabled = True
            Button4.Text = "Select File"
            Button4.Visible = True
        Else
            TextBox4.Enabled = False
            Button4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CheckBox6 but labels Button4 for choosing a directory. The same order of unchecking
    ''' before enabling applies.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        'desc: case checkbox
        If CheckBox4.Checked = True Then
            CheckBox3.Checked = False
            CheckBox6.Checked = False
            TextBox4.Enabled = True
            Button4.Text = "Select Directory"
            Button4.Visible = True
        Else
            TextBox4.Enabled = False
            Button4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only when checked. Unchecking it directly leaves the other two unchanged, so all three
    ''' boxes can end up unchecked with TextBox4 disabled.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        'desc: no startup dir
        If CheckBox3.Checked = True Then
            CheckBox4.Checked = False
            CheckBox6.Checked = False
            TextBox4.Enabled = False
            Button4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the first date range pair (DateTimePicker1 to DateTimePicker2) together
    ''' with its labels.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            Label3.Enabled = True
            Label4.Enabled = True
            DateTimePicker1.Enabled = True
            DateTimePicker2.Enabled = True
        Else
            Label3.Enabled = False
            Label4.Enabled = False
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enables the TextBox3 filter and its label only while CheckBox10 is checked.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked = True Then
            Label1.Enabled = True
            TextBox3.Enabled = True
        Else
            Label1.Enabled = False
            TextBox3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enables the second date range pair (DateTimePicker3 to DateTimePicker4) together with its
    ''' labels.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            Label6.Enabled = True
            Label7.Enabled = True
            DateTimePicker3.Enabled = True
            DateTimePicker4.Enabled = True
        Else
            Label6.Enabled = False
            Label7.Enabled = False
            DateTimePicker3.Enabled = False
            DateTimePicker4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enables the TextBox5 filter and its label only while CheckBox8 is checked.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            Label2.Enabled = True
            TextBox5.Enabled = True
        Else
            Label2.Enabled = False
            TextBox5.Enabled = False
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        'desc: quit 
        Me.Dispose(True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes the active case. MenuItem14 runs the same steps, so any change here must be made in
    ''' both.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        'desc: close active case
        ' if active case open, autosave on close.
        Dim thisMenuItem As MenuItem
        ' Clears the check marks on every item of the second submenu under the first top-level
        ' menu.
        For Each thisMenuItem In MainMenu1.MenuItems(0).MenuItems(1).MenuItems
            thisMenuItem.Checked = False
        Next thisMenuItem
        Me.Text = "Fenredex Forensic Suite"
        ActiveReportGroup = ""
        ' With no active case, the close command (MenuItem7) and the case sheet command
        ' (MenuItem23) are disabled.
        MenuItem7.Enabled = False
        MenuItem23.Enabled = False
        Label18.Text = "None specified."
        ' Runs after ActiveReportGroup is cleared, so both refreshes see no active case.
        UpdateListView()
        UpdateReportGroupMenu()

    End Sub

    ''' <summary>
    ''' Passes the shared registration object to a new modal security panel. UpdateSecurityInfo runs
    ''' only after the dialog closes, so it reads whatever the panel left behind. Label17 and Label8
    ''' repeat these steps.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        'desc: security settings panel
        sPanel = New SecurityPanel
        sPanel.rL = rL
        sPanel.ShowDialog(Me)
        UpdateSecurityInfo()
    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the case selected in ListBox1. Nothing happens when no item is selected.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsNothing(ListBox1.SelectedItem) Then
            Dim groupName As String = CStr(ListBox1.SelectedItem)
            ProcessReportGroupChange(groupName)
        End If
    End Sub


    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        'desc: select one of many report goups.
        If IsNothing(ListBox1.SelectedItem) Then Exit Sub
        ' Looks up the date and note text using the selected list text as the key. A
        ' StringDictionary returns Nothing for a key it lacks.
        Label19.Text = ReportGroupDates(ListBox1.SelectedItem)
        Label11.Text = ReportGroupNotes(ListBox1.SelectedItem)
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        'desc: double click in case management list box - show
        ' case detials if already opened, open if not.
        If Not IsNothing(ListBox1.SelectedItem) Then
            ' The open case appears in the list as its name followed by " [ACTIVE]". A double
            ' click on it opens the summary sheet; a double click on any other entry makes that
            ' case active.
            If ActiveReportGroup & " [ACTIVE]" = ListBox1.SelectedItem Then
                ' Open case details 
                OpenCaseSummarySheet()
            Else
                ProcessReportGroupChange(ListBox1.SelectedItem)
            End If
        End If
    End Sub

#Region "Link Dispatchers"
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        TabControl1.SelectedTab = TabPage1
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        TabControl1.SelectedTab = TabPage2
    End Sub

#End Region

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'desc: shortcut to security settings

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Enables context menu items according to whether the selected entry is the active case. With
    ''' nothing selected, every item is disabled.
    ''' </summary>
    Private Sub ContextMenu2_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        ' Enable/disable context menu item based on options.
        If IsNothing(ListBox1.SelectedItem) Then
            Dim x As MenuItem
            For Each x In ContextMenu2.MenuItems
                x.Enabled = False
            Next
        Else
            ' val is True when the selection is not the active case. Example: if ActiveReportGroup
            ' is "Alpha" and "Alpha [ACTIVE]" is selected, val is False, so items 0 and 8 are
            ' disabled and items 2, 3, 4, 5 and 7 are enabled.
            Dim val As Boolean = Not CBool((ListBox1.SelectedItem = ActiveReportGroup & " [ACTIVE]"))
            ContextMenu2.MenuItems(0).Enabled = val
            ContextMenu2.MenuItems(2).Enabled = Not (val)
            ContextMenu2.MenuItems(3).Enabled = Not (val)
            ContextMenu2.MenuItems(4).Enabled = Not (val)
            ContextMenu2.MenuItems(5).Enabled = Not (val)
            ContextMenu2.MenuItems(7).Enabled = Not (val)

            ContextMenu2.MenuItems(8).Enabled = val
            ' Item 9 is enabled for any selection. Items 1 and 6 are not changed here.
            ContextMenu2.MenuItems(9).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected case file only when rL.CheckReg(True) returns True.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        'desc: remove case file
        If rL.CheckReg(True) Then
            DeleteCaseFile(ListBox1.SelectedItem)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ProcessReportGroupChange(ListBox1.SelectedItem)
    End Sub

    Private Sub MenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        TabControl1.SelectedTab = TabPage1
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        TabControl1.SelectedTab = TabPage2
    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        TabControl1.SelectedTab = TabPage3

    End Sub

    ''' <summary>
    ''' Closes the active case with the same steps as MenuItem7_Click.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim thisMenuItem As MenuItem
        For Each thisMenuItem In MainMenu1.MenuItems(0).MenuItems(1).MenuItems
            thisMenuItem.Checked = False
        Next thisMenuItem
        Me.Text = "Fenredex Forensic Suite"
        ActiveReportGroup = ""
        MenuItem7.Enabled = False
        MenuItem23.Enabled = False
        Label18.Text = "None specified."
        UpdateListView()
        UpdateReportGroupMenu()
    End Sub

    ''' <summary>
    ''' Shows the case creation dialog modally. Afterwards it applies ActiveReportGroup as it stands
    ''' once the dialog has returned, then rebuilds the menu and the list view.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        cc = New CaseCreate
        cc.ShowDialog()
        ProcessReportGroupChange(ActiveReportGroup)
        UpdateReportGroupMenu()
        UpdateListView()
    End Sub

    ''' <summary>
    ''' Switches to the selected case unless it is already the active one. The empty Then branch
    ''' makes selecting the active case do nothing.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' If not Nothing then
        If Not IsNothing(ListBox1.SelectedItem) Then
            If ListBox1.SelectedItem = ActiveReportGroup & " [ACTIVE]" Then
            Else
                ProcessReportGroupChange(ListBox1.SelectedItem)
            End If
        End If

    End Sub

#Region "Load RTF in help tab"
    ''' <summary>
    ''' Loads the help topic named by the list text from an embedded RTF resource stream, and uses
    ''' the same text as the group box caption. Any other text shows a prompt instead.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        GroupBox10.Text = ListBox2.SelectedItem
        Select Case ListBox2.SelectedItem
            Case "Case Files"
                RichTextBox1.LoadFile(Core.Util.GetResourceContentAsStream("CASEFILES.RTF"), RichTextBoxStreamType.RichText)
            Case "Directory Profiler"
                RichTextBox1.LoadFile(Core.Util.GetResourceContentAsStream("DIRPROFILE.RTF"), RichTextBoxStreamType.RichText)
            Case "Security & Encryption"
                RichTextBox1.LoadFile(Core.Util.GetResourceContentAsStream("SECENC.RTF"), RichTextBoxStreamType.RichText)
            Case "DAT Extractor"
                RichTextBox1.LoadFile(Core.Util.GetResourceContentAsStream("DATEXTRACT.RTF"), RichTextBoxStreamType.RichText)
            Case "Reports"
                RichTextBox1.LoadFile(Core.Util.GetResourceContentAsStream("REPORTS.RTF"), RichTextBoxStreamType.RichText)
            Case "Display Settings"
                RichTextBox1.LoadFile(Core.Util.GetResourceContentAsStream("DISPLAY.RTF"), RichTextBoxStreamType.RichText)
            Case Else
                RichTextBox1.Text = "Please select a help topic."
        End Select
    End Sub
#End Region

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        sPanel = New SecurityPanel
        sPanel.rL = rL
        sPanel.ShowDialog(Me)
        UpdateSecurityInfo()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        sPanel = New SecurityPanel
        sPanel.rL = rL
        sPanel.ShowDialog(Me)
        UpdateSecurityInfo()
    End Sub

    ''' <summary>
    ''' Draws every tab header itself on each DrawItem call, whichever tab raised the event, and
    ''' then paints the rest of the header strip black.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim tabCtl As TabControl = DirectCast(sender, TabControl)
        ' The header strip spans the full control width and is as tall as the first tab plus 2
        ' pixels.
        Dim headerRect As Rectangle = New Rectangle(0, 0, tabCtl.Width, _
                         tabCtl.GetTabRect(0).Height + 2)

        Dim backgroundRegion As Region = New Region(headerRect)
        Dim format As StringFormat = New StringFormat()

        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        Dim i As Integer
        For i = 0 To tabCtl.TabCount - 1
            Dim tabPage As TabPage = tabCtl.TabPages(i)
            Dim r As Rectangle = tabCtl.GetTabRect(i)
            ' Each tab rectangle is taken out of the region, so only the space around the tabs is
            ' filled black at the end.
            backgroundRegion.Exclude(r)

            ' The selected tab grows 2 pixels downward. Every other tab shrinks by 2 pixels on
            ' each side, so an 80 by 20 tab at (0,0) is drawn as 76 by 16 at (2,2).
            If tabPage Is tabCtl.SelectedTab Then
                r.Height += 2
            Else
                r.Inflate(-2, -2)
            End If

            e.Graphics.FillRectangle(SystemBrushes.Control, r)
            e.Graphics.DrawString(tabPage.Text, tabCtl.Font, _
                                  SystemBrushes.ControlText, r, _
                                  format)
        Next i
        e.Graphics.FillRegion(Brushes.Black, backgroundRegion)
    End Sub

    ''' <summary>
    ''' Keeps the end of the second date range from falling before its start. DateTimePicker moves
    ''' its Value up when MinDate is set above it.
    ''' </summary>
    Private Sub DateTimePicker3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker3.ValueChanged
        ' This inhibits the selection of a file creation date that is less 
        DateTimePicker4.MinDate = DateTimePicker3.Value

    End Sub

    ''' <summary>
    ''' Same rule for the first date range: DateTimePicker2 cannot be set earlier than
    ''' DateTimePicker1.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        'descr: prevent time shifts, error.
        DateTimePicker2.MinDate = DateTimePicker1.Value
    End Sub

    ''' <summary>
    ''' Handlers act only on the checked side because unchecking the other buttons raises this event
    ''' as well. The report type filter goes to UpdateListView together with the CheckBox12 flag.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            RadioButton1.Checked = False
            RadioButton3.Checked = False
            UpdateListView("Directory Profile", CheckBox12.Checked)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            RadioButton2.Checked = False
            RadioButton3.Checked = False
            ' The all-reports choice calls UpdateListView with no arguments.
            ' CheckBox12_CheckedChanged instead passes "*" and the flag for the same choice.
            UpdateListView()
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            UpdateListView("DAT Extraction", CheckBox12.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list with the filter of whichever radio button is checked, using the new
    ''' CheckBox12 value. If none is checked, nothing is rebuilt.
    ''' </summary>
    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        If RadioButton1.Checked = True Then
            UpdateListView("*", CheckBox12.Checked)
        ElseIf RadioButton2.Checked = True Then
            UpdateListView("Directory Profile", CheckBox12.Checked)
        ElseIf RadioButton3.Checked = True Then
            UpdateListView("DAT Extraction", CheckBox12.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Turns the menu check mark on or off through late binding on sender, then passes the new
    ''' state to SetEfxConfig.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        sender.Checked = Not sender.Checked
        SetEfxConfig(sender.Checked)
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        ' Show about infobox.
        Dim abt As About
        abt = New About
        abt.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs the registration check with its argument set to True and ignores the result.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        ' update registration
        rL.CheckReg(True)

    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        ' Open case sheet.
        OpenCaseSummarySheet()

    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        ' ppen case summary sheet
        OpenCaseSummarySheet()

    End Sub

    ''' <summary>
    ''' Pairs a password with a flag for whether encryption is on. The shared sInfo holds one
    ''' instance.
    ''' </summary>
    Public Structure SecurityInfo
        Public Password As String
        Public Encrypt As Boolean
    End Structure

    Public sPanel As SecurityPanel
    Public cc As CaseCreate
    ''' <summary>
    ''' Shared registration object. It is passed to each security panel and is checked before a case
    ''' file is deleted.
    ''' </summary>
    Friend Shared rL As Core.RegistrationLogic
    ''' <summary>
    ''' Both dictionaries are keyed by ListBox1 item text and read when the selection changes.
    ''' </summary>
    Private ReportGroupDates As System.Collections.Specialized.StringDictionary
    Private ReportGroupNotes As System.Collections.Specialized.StringDictionary
    Private ReportToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' An empty string means no case is open. The list marks the matching entry by appending "
    ''' [ACTIVE]".
    ''' </summary>
    Public Shared ActiveReportGroup As String
    Public Shared ConnStr As String
    Public Shared sInfo As SecurityInfo
    ' the last report ID, or the text of the link that closed the status window
    Public Shared Param As Object
    Public t1 As System.Threading.Thread
    Private ActiveStatus As Status
    Private aE As Core.AssemblyExposer
    Private Registered As Boolean
    ''' <summary>
    ''' Relative folder names ending in a slash, so a file name can be appended directly.
    ''' </summary>
    Private ReportDir As String = "reports/"
    Private ReportGroupDir As String = "groups/"
    ''' <summary>
    ''' Set to the time this form instance is created.
    ''' </summary>
    Private SessionTime As Date = Date.Now

#Region "windows form designer controls"

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses above can attach to these controls.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem

#End Region

End Class
