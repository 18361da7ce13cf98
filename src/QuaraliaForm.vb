''' <summary>
''' Base form of the program: fades in on Load when effects are enabled.
''' </summary>
Public Class QuaraliaForm
    Inherits System.Windows.Forms.Form

    ' the fade setting shared by every form; FileData loads it from the database
    Public Shared EfxEnabled As Boolean
    Public EffectsEnabled As Boolean = EfxEnabled
    Private WithEvents FadeTimer As Timer

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        If EffectsEnabled Then
            Me.Opacity = 0
            FadeTimer = New Timer
            FadeTimer.Interval = 20
            FadeTimer.Start()
        Else
            Me.Opacity = 1
        End If
    End Sub

    Private Sub FadeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FadeTimer.Tick
        If Me.Opacity >= 1 Then
            FadeTimer.Stop()
        Else
            Me.Opacity = Math.Min(1, Me.Opacity + 0.1)
        End If
    End Sub
End Class

''' <summary>
''' The base of the dialog windows; a QuaraliaForm that adds nothing.
''' </summary>
Public Class OpacicForm
    Inherits QuaraliaForm
End Class
