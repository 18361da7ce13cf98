''' <summary>
''' Asks for the security password at start; leaving without it ends the program.
''' </summary>
Public Class GateKeeper
    Inherits ForensicScan.OpacicForm

    Dim Admitted As Boolean = False

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = FileData.sInfo.Password Then
            Admitted = True
            Me.Close()
        Else
            ' A wrong password is refused and the dialog stays open.
            Label2.ForeColor = Color.Red
            Label2.Text = "Wrong password."
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub

    Private Sub GateKeeper_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not Admitted Then End
    End Sub
End Class
