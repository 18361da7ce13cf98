' Stand-in for the Windows shell's "open with the default program" that Process.Start gives a
' document or folder: Mono 6.8 finds xdg-open for such a name but never runs it, so the
' program's Process.Start calls bind to this class, which hands the name to xdg-open itself.
Namespace Global.System.Diagnostics

    Public Class Process
        Public Shared Function Start(ByVal FileName As String) As Object
            Dim Opener As New ProcessStartInfo("xdg-open", """" & FileName & """")
            Opener.UseShellExecute = False
            Dim Runtime As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")
            Return Runtime.GetMethod("Start", New Type() {GetType(ProcessStartInfo)}).Invoke(Nothing, New Object() {Opener})
        End Function
    End Class

End Namespace
