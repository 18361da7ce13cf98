''' <summary>
''' Dialog that takes a registration key; rL checks it and stores a valid one.
''' </summary>
Public Class Register
    Inherits ForensicScan.OpacicForm
    Public rL As Core.RegistrationLogic

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If rL.Verify(TextBox1.Text) Then
            rL.PutReg(TextBox1.Text)
            Me.Close()
        Else
            ' A bad or empty key is refused and the dialog stays open.
            Label2.ForeColor = Color.Red
            Label2.Text = "This key is not valid."
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub
End Class
