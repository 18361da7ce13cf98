''' <summary>
''' Shows the program's assembly information.
''' </summary>
Public Class About
    Inherits ForensicScan.OpacicForm

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The labels come from an AssemblyExposer built on this form's own type. Label1 shows the
        ' title and version joined by one space, and each other label shows one value.
        Dim aE As New Core.AssemblyExposer(Me.GetType)
        Label1.Text = aE.Title & " " & aE.Version
        Label2.Text = aE.Product
        Label3.Text = aE.Company
        Label4.Text = aE.Copyright
        Label5.Text = aE.Description
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub
End Class
