''' <summary>
''' Edits an existing group. On save it updates the name and notes of the Groups row whose ID equals
''' MyID, leaving its Created date unchanged, then closes. An empty name turns Label19 red and
''' nothing is saved. Focus goes to the name box on first activation only.
''' </summary>
Public Class CaseEdit
    Inherits ForensicScan.OpacicForm
    ''' <summary>
    ''' Set by the caller before saving. If no row has this ID, the update changes nothing and the
    ''' form still closes.
    ''' </summary>
    Public MyID As Integer

    Dim FirstTimeActivated As Boolean = True

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If TextBox7.Text <> "" Then
            Dim conn As New System.Data.OleDb.OleDbConnection(FileData.ConnStr)
            Dim command As New System.Data.OleDb.OleDbCommand
            command.Connection = conn
            command.CommandText = "UPDATE Groups SET [Group Name] = ?, [Notes] = ? WHERE ID = " & MyID
            command.Parameters.Add("?", System.Data.OleDb.OleDbType.VarWChar).Value = TextBox7.Text
            command.Parameters.Add("?", System.Data.OleDb.OleDbType.LongVarWChar).Value = TextBox8.Text
            conn.Open()
            Try
                command.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try
            Me.Close()
        Else
            Label19.ForeColor = Color.Red
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub

    Private Sub CaseEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub CaseEdit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If FirstTimeActivated = True Then
            FirstTimeActivated = False
            TextBox7.Focus()
        End If
    End Sub
End Class
