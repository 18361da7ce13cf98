''' <summary>
''' Collects a name and notes for a new group. On save it inserts a row into Groups stamped with the
''' current time, then closes. An empty name instead turns Label19 red and keeps the form open. When
''' CheckBox12 is ticked, the new name becomes FileData.ActiveReportGroup.
''' </summary>
Public Class CaseCreate
    Inherits ForensicScan.OpacicForm

    ''' <summary>
    ''' Cleared on first activation, so later reactivations leave focus where the user put it.
    ''' </summary>
    Dim FirstTimeActivated As Boolean = True

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If TextBox7.Text <> "" Then
            Dim conn As New System.Data.OleDb.OleDbConnection(FileData.ConnStr)
            Dim command As New System.Data.OleDb.OleDbCommand
            command.Connection = conn
            ' OleDb binds ? placeholders by position, so parameters are added in column order.
            command.CommandText = "INSERT INTO Groups ([Group Name],[Created],[Notes]) VALUES (?,?,?)"
            command.Parameters.Add("?", System.Data.OleDb.OleDbType.VarWChar).Value = TextBox7.Text
            command.Parameters.Add("?", System.Data.OleDb.OleDbType.Date).Value = Date.Now()
            command.Parameters.Add("?", System.Data.OleDb.OleDbType.LongVarWChar).Value = TextBox8.Text
            conn.Open()
            ' If the insert throws, Finally still closes the connection and the form stays open.
            Try
                command.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try
            If CheckBox12.Checked = True Then FileData.ActiveReportGroup = TextBox7.Text
            Me.Close()
        Else
            Label19.ForeColor = Color.Red
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub

    Private Sub CaseCreate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub CaseCreate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If FirstTimeActivated = True Then
            FirstTimeActivated = False
            TextBox7.Focus()
        End If
    End Sub
End Class
