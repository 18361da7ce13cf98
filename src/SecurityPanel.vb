Imports System.Data.OleDb

''' <summary>
''' Security settings: a password, and optionally encryption of the stored reports and case
''' files under it. A set password is removed before another is applied.
''' </summary>
Public Class SecurityPanel
    Inherits ForensicScan.OpacicForm
    Public rL As Core.RegistrationLogic

    Private Sub SecurityPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only one action is offered at a time: Apply while no password is set, and Remove once
        ' one is.
        Button1.Enabled = (FileData.sInfo.Password = "")
        Button2.Enabled = Not Button1.Enabled
        CheckBox1.Checked = FileData.sInfo.Encrypt
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'desc: apply
        If rL.CheckReg(True) = True Then
            ' This runs only when CheckReg(True) returns True. An empty entry, or two entries that
            ' differ such as "abc" and "abd", leaves the dialog open with a red warning.
            If TextBox1.Text = "" Or TextBox1.Text <> TextBox2.Text Then
                Label3.ForeColor = Color.Red
                Label3.Text = "Enter the same password twice."
                Exit Sub
            End If
            ' With encryption checked, Evvetia applies the password and the encryption. Otherwise
            ' only the password hash is written to the Security table.
            If CheckBox1.Checked Then
                Dim Security As New Core.Evvetia(TextBox1.Text)
                Security.Password = TextBox1.Text
                Security.Encryption = True
                Security.ApplySecurity()
            Else
                WriteHash(Core.Evvetia.EncryptPassword(TextBox1.Text))
            End If
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'desc: remove
        If rL.CheckReg(True) = True Then
            ' Removal passes the stored password to Evvetia when encryption is on. Without
            ' encryption, an empty hash is written instead.
            If FileData.sInfo.Encrypt Then
                Dim Security As New Core.Evvetia(FileData.sInfo.Password)
                Security.Password = FileData.sInfo.Password
                Security.Encryption = True
                Security.RemoveSecurity()
            Else
                WriteHash("")
            End If
            Me.Close()
        End If
    End Sub

    ' writes the password hash alone, without encryption
    Private Sub WriteHash(ByVal Hash As String)
        Dim DB As New OleDbConnection(FileData.ConnStr)
        ' OleDb binds parameters by position, so the "?" takes the single added value and the name
        ' given to it is not used for matching. Only the row with this fixed ID is updated.
        Dim SQL As New OleDbCommand("UPDATE Security SET [HASH] = ? WHERE [ID] = 1001001", DB)
        SQL.Parameters.AddWithValue("@HASH", Hash)
        DB.Open()
        SQL.ExecuteNonQuery()
        DB.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub
End Class
