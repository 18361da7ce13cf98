Imports System.IO

''' <summary>
''' Edits the summary sheet of a case. FileName is the case's detail file without its extension.
''' </summary>
Public Class CaseSheet
    Inherits ForensicScan.OpacicForm
    ''' <summary>
    ''' Sheet and FileName must both be set before the form is shown. Load reads Sheet at once, and
    ''' saving builds its file names from FileName.
    ''' </summary>
    Friend Sheet As ReportGroups.CoverSheet
    Public FileName As String

    Private Sub CaseSheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Sheet.ReportGroup & " - created " & Sheet.CreationDate & vbCrLf & Sheet.ReportGroupNotes
        TextBox1.Text = Sheet.Title
        TextBox2.Text = Sheet.ForensicOperator
        TextBox3.Text = Sheet.ForensicProvider
        TextBox4.Text = Sheet.ForLegalCounsel
        TextBox5.Text = Sheet.Preliminaries
        TextBox6.Text = Sheet.TechniquesUsedForEvidenceAcquisition
        ' The upper bound is Count - 1, so three packages give three slots and an empty list gives
        ' an empty array, which leaves TextBox7 blank.
        Dim Packages(Sheet.SoftwarePackagesUsed.Count - 1) As String
        Sheet.SoftwarePackagesUsed.CopyTo(Packages, 0)
        TextBox7.Lines = Packages
        TextBox8.Text = Sheet.Conclusions
    End Sub

    ' copies the fields into the sheet
    Private Sub ReadFields()
        Sheet.Title = TextBox1.Text
        Sheet.ForensicOperator = TextBox2.Text
        Sheet.ForensicProvider = TextBox3.Text
        Sheet.ForLegalCounsel = TextBox4.Text
        Sheet.Preliminaries = TextBox5.Text
        Sheet.TechniquesUsedForEvidenceAcquisition = TextBox6.Text
        ' The list is rebuilt from the text box each time. Lines are trimmed and blank ones are
        ' dropped, so "  a  ", "" and "b" are saved as "a" and "b".
        Sheet.SoftwarePackagesUsed.Clear()
        For Each Package As String In TextBox7.Lines
            If Package.Trim <> "" Then Sheet.SoftwarePackagesUsed.Add(Package.Trim)
        Next
        Sheet.Conclusions = TextBox8.Text
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'desc: save, encrypted when encryption is on
        ReadFields()
        ' The plain SOAP copy is written first. With encryption on, it is encrypted to the .enc
        ' name and deleted only after that.
        Core.Communicate.PutSOAP(Sheet, FileName & ".soap")
        If FileData.sInfo.Encrypt Then
            Dim Encrypter As New Core.Evvetia(FileData.sInfo.Password)
            Encrypter.Encrypt(FileName & ".soap", FileName & ".enc")
            File.Delete(FileName & ".soap")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'desc: create the cover page and open it
        ReadFields()
        ' The fields are copied into Sheet but not saved. The path that CreateReport returns is
        ' made absolute and opened with the program registered for it.
        System.Diagnostics.Process.Start(Path.GetFullPath(Sheet.CreateReport()))
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub
End Class
