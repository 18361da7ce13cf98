''' <summary>
''' Dialog driven by text set in MessageBox: "DONE" closes it, the out-of-space message aborts the
''' owner's t1, and clicking the link aborts t1, stores the link's text in FileData.Param, then
''' closes.
''' </summary>
Public Class Status
    Inherits QuaraliaForm
    Public Cancellable As Boolean = True
    Public Const OutOfSpace As String = "Not enough free space to complete this report."

    Private Sub Message_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MessageBox.TextChanged
        If MessageBox.Text = "DONE" Then
            Me.Close()
        ElseIf MessageBox.Text = "Finished." Then
            LinkLabel1.Text = "Close"
        ElseIf MessageBox.Text = OutOfSpace Then
            ' Owner must be a FileData or this cast throws; unlike the click handler, nothing
            ' catches it here.
            Dim x As FileData = CType(Me.Owner, FileData)
            x.t1.Abort()
            LinkLabel1.Text = "Cancel"
        End If
    End Sub

    Private Sub Status_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Cancellable Then
            Me.LinkLabel1.Enabled = False
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Dim x As FileData = CType(Me.Owner, FileData)
            x.t1.Abort()
        Catch
        Finally
            ' Runs even if the cast or abort failed, so Param is set on every click.
            FileData.Param = LinkLabel1.Text
            Me.Close()
        End Try
    End Sub
End Class
