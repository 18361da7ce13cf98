''' <summary>
''' Exercises the program's password and encryption feature in the fresh folder and database that
''' Workspace gives each test. Most tests put reports under reports and case sheets under groups,
''' drive a Core.Evvetia object or the forms, and then check the file names, their text and the
''' Security row that SecurityRow reads. Any dialog the code raises must be answered before the call
''' that shows it, by queuing AnswerMessage or Answer first, because their timers act only once the
''' form is visible.
''' </summary>
Public Class SecurityTests
    Inherits Workspace

    ''' <summary>
    ''' Reads HASH and Encrypt from the row with ID 1001001. Single throws unless exactly one row
    ''' matches, so each call also checks that the row exists. A cleared state reads back as an
    ''' empty string and False.
    ''' </summary>
    Private Function SecurityRow() As Object()
        Return Query("SELECT HASH, Encrypt FROM Security WHERE ID = 1001001").Single()
    End Function

    <Fact>
    Public Sub ApplyingAndRemovingSecurityEncryptsAndDecryptsReportsAndSheets()
        ' Called only for its Single check, which also makes Query build the database from
        ' _00db.sql before any files are laid out.
        SecurityRow()
        Directory.CreateDirectory("reports")
        Directory.CreateDirectory("groups")
        File.WriteAllText("reports/a.htm", "<html>report a</html>")
        ' The asserts below show that both ApplySecurity and RemoveSecurity rename a.htm and a.enc
        ' but leave this a_FILES folder under its own name.
        Directory.CreateDirectory("reports/a_FILES")
        Core.Communicate.PutSOAP(New ReportGroups.CoverSheet With {.ReportGroup = "Case A", .Conclusions = "None."}, "groups/1.soap")
        ' Encryption True is what the Security row must hold after ApplySecurity.
        Dim Security As New Core.Evvetia("pw") With {.Password = "pw", .Encryption = True}

        Security.ApplySecurity()
        ' GetFileSystemEntries has no fixed order, so the entries are sorted before they are
        ' compared.
        Assert.Equal({"reports/a.enc", "reports/a_FILES"}, Directory.GetFileSystemEntries("reports").OrderBy(Function(f) f))
        Assert.Equal({"groups/1.enc"}, Directory.GetFiles("groups"))
        Assert.NotEqual("<html>report a</html>", File.ReadAllText("reports/a.enc"))
        ' The row stores the value from EncryptPassword rather than the plain "pw", and Encrypt
        ' reads back as True.
        Assert.Equal({Core.Evvetia.EncryptPassword("pw"), True}, SecurityRow())

        ' Turns each .enc file back into its .htm or .soap name with the original text and clears
        ' the row to an empty hash and False.
        Security.RemoveSecurity()
        Assert.Equal("<html>report a</html>", File.ReadAllText("reports/a.htm"))
        Assert.Equal({"reports/a.htm", "reports/a_FILES"}, Directory.GetFileSystemEntries("reports").OrderBy(Function(f) f))
        Assert.Equal("None.", CType(Core.Communicate.GetSOAP("groups/1.soap"), ReportGroups.CoverSheet).Conclusions)
        Assert.Equal({"groups/1.soap"}, Directory.GetFiles("groups"))
        Assert.Equal({"", False}, SecurityRow())
    End Sub

    <Fact>
    Public Sub RemovingSecurityUndoesAndKeepsTheEncryptedFilesWhenAReportCannotBeDecrypted()
        Directory.CreateDirectory("reports")
        Directory.CreateDirectory("groups")
        For Each Name As String In {"a", "b", "c", "d"}
            File.WriteAllText("reports/" & Name & ".htm", "<html>report " & Name & "</html>")
        Next
        Core.Communicate.PutSOAP(New ReportGroups.CoverSheet With {.Conclusions = "None."}, "groups/1.soap")
        Dim Security As New Core.Evvetia("pw") With {.Password = "pw", .Encryption = True}
        Security.ApplySecurity()
        ' as Open Report leaves it
        File.WriteAllText("reports/b.htm", "<html>report b</html>")
        Dim Encrypted As String() = {"reports/a.enc", "reports/b.enc", "reports/c.enc", "reports/d.enc"}

        ' Two answers are queued before the call: the first closes the next message box, and the
        ' second closes only a box titled Error Applying Security. Both match the message box form
        ' by its type name.
        AnswerMessage(DialogResult.OK)
        Answer(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Text = "Error Applying Security", Sub(f) f.DialogResult = DialogResult.OK)
        ' This first attempt fails on b. Every report stays encrypted, the sheet stays 1.enc and
        ' the row keeps its hash and True; only the four .enc files remain afterwards, so the
        ' leftover b.htm is gone too.
        Security.RemoveSecurity()
        Assert.Equal(Encrypted, Directory.GetFiles("reports").OrderBy(Function(f) f))
        Assert.Equal({"groups/1.enc"}, Directory.GetFiles("groups"))
        Assert.Equal({Core.Evvetia.EncryptPassword("pw"), True}, SecurityRow())

        ' With b.htm gone and no answers queued, the second call decrypts all four reports and
        ' clears the row.
        Security.RemoveSecurity()
        Assert.Equal("<html>report c</html>", File.ReadAllText("reports/c.htm"))
        ' The expected names come from Encrypted with .enc swapped for .htm, so they stay in the
        ' same sorted order.
        Assert.Equal(Encrypted.Select(Function(f) f.Replace(".enc", ".htm")), Directory.GetFiles("reports").OrderBy(Function(f) f))
        Assert.Equal({"groups/1.soap"}, Directory.GetFiles("groups"))
        Assert.Equal({"", False}, SecurityRow())
    End Sub

    <Fact>
    Public Sub ApplyingSecurityUndoesAndKeepsTheReportsWhenAReportCannotBeEncrypted()
        Directory.CreateDirectory("reports")
        Directory.CreateDirectory("groups")
        For Each Name As String In {"a", "b", "c"}
            File.WriteAllText("reports/" & Name & ".htm", "<html>report " & Name & "</html>")
        Next
        ' A default CoverSheet is enough here, since only the file's name is checked afterwards.
        Core.Communicate.PutSOAP(New ReportGroups.CoverSheet, "groups/1.soap")
        Dim Security As New Core.Evvetia("pw") With {.Password = "pw", .Encryption = True}

        AnswerMessage(DialogResult.OK)
        Answer(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Text = "Error Applying Security", Sub(f) f.DialogResult = DialogResult.OK)
        ' report b is held open by another program
        Using Held As New FileStream("reports/b.htm", FileMode.Open, FileAccess.Read, FileShare.None)
            ' FileShare.None keeps b.htm locked while the Using block lasts. ApplySecurity meets
            ' the lock partway through and must roll back whatever it had already encrypted.
            Security.ApplySecurity()
        End Using
        ' Everything is rolled back: all three reports keep their .htm names and text, the sheet
        ' stays .soap and the row remains cleared.
        Assert.Equal({"reports/a.htm", "reports/b.htm", "reports/c.htm"}, Directory.GetFiles("reports").OrderBy(Function(f) f))
        Assert.Equal("<html>report c</html>", File.ReadAllText("reports/c.htm"))
        Assert.Equal({"groups/1.soap"}, Directory.GetFiles("groups"))
        Assert.Equal({"", False}, SecurityRow())
    End Sub

    <Fact>
    Public Sub DecryptingWithAWrongPasswordLeavesBothFilesFree()
        File.WriteAllText("a.htm", "<html>report a</html>")
        ' Encrypt returns True on success. This pair sits in the working folder itself, not under
        ' reports.
        Assert.True(New Core.Evvetia("pw").Encrypt("a.htm", "a.enc"))

        AnswerMessage(DialogResult.OK)
        ' The wrong password makes Decrypt return False and show a message box, which is answered
        ' by the AnswerMessage just above.
        Assert.False(New Core.Evvetia("wrong").Decrypt("a.enc", "a.htm"))
        ' Opening each file with FileShare.None throws if the failed Decrypt still holds a handle
        ' on it, so these two lines are the real check.
        File.Open("a.enc", FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        File.Open("a.htm", FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
    End Sub

    <Fact>
    Public Sub GateKeeperRefusesAWrongPasswordAndAdmitsTheRightOne()
        ' Only HASH is set, so Encrypt keeps its cleared value, which the Encryption Disabled
        ' label confirms.
        Query("UPDATE Security SET HASH = ?", Core.Evvetia.EncryptPassword("pw"))
        Dim Refused As Boolean
        ' Both tries run in one timer tick. The first click must leave GateKeeper visible with the
        ' error text, and the second lets start-up go on.
        Answer(Of GateKeeper)(Sub(g)
                                  g.TextBox1.Text = "wrong"
                                  g.Button1.PerformClick()
                                  Refused = g.Visible AndAlso g.Label2.Text = "Wrong password."
                                  g.TextBox1.Text = "pw"
                                  g.Button1.PerformClick()
                              End Sub)
        Dim Main As FileData = StartProgram()

        Assert.True(Refused)
        Assert.True(Main.Visible)
        Assert.Equal("Password Enforced", Main.Label17.Text)
        Assert.Equal("Encryption Disabled", Main.Label8.Text)
    End Sub

    <Fact>
    Public Sub PasswordIsAskedEvenWhenTheReportListCannotBeRead()
        Query("UPDATE Security SET HASH = ?", Core.Evvetia.EncryptPassword("pw"))
        ' The Created value is not a date, so reading the report list fails with a message box.
        ' The test checks that GateKeeper still asks for the password.
        Query("INSERT INTO Reports (FileName, Type, Created, [Report Group]) VALUES ('r1', 'Directory Profile', 'not a date', '')")
        Dim Asked As Boolean
        AnswerMessage(DialogResult.OK)
        Answer(Of GateKeeper)(Sub(g)
                                  Asked = True
                                  g.TextBox1.Text = "pw"
                                  g.Button1.PerformClick()
                              End Sub)
        Dim Main As FileData = StartProgram()

        Assert.True(Asked)
        Assert.Equal("Password Enforced", Main.Label17.Text)
    End Sub

    <Fact>
    Public Sub SecurityPanelChangesNothingWhileUnregistered()
        Dim Main As FileData = StartProgram()
        Dim Asked As Boolean
        ' While unregistered, Button1 brings up Register instead of saving. The Register answer is
        ' queued inside the panel's handler, so it only starts looking once the panel is up.
        Answer(Of SecurityPanel)(Sub(p)
                                     p.TextBox1.Text = "pw"
                                     p.TextBox2.Text = "pw"
                                     p.CheckBox1.Checked = True
                                     Answer(Of Register)(Sub(r)
                                                             Asked = True
                                                             r.Close()
                                                         End Sub)
                                     p.Button1.PerformClick()
                                     p.Close()
                                 End Sub)
        ' MenuItem10 opens the SecurityPanel that was queued above.
        Main.MenuItem10.PerformClick()

        Assert.True(Asked)
        ' Nothing was saved: the row stays cleared and the label still reads Password Disabled.
        Assert.Equal({"", False}, SecurityRow())
        Assert.Equal("Password Disabled", Main.Label17.Text)
    End Sub

    <Fact>
    Public Sub CaseSheetIsKeptEncryptedWhileEncryptionIsOn()
        ' The returned ID names the sheet file, groups/ID.enc.
        Dim ID As Long = AddCase("Case A")
        Dim Main As FileData = StartEncrypted("Case A")
        Answer(Of CaseSheet)(Sub(s)
                                 s.TextBox8.Text = "Encrypted conclusions."
                                 s.Button1.PerformClick()
                                 s.Close()
                             End Sub)
        ' MenuItem23 opens the CaseSheet of the case that StartEncrypted opened, and the queued
        ' answer saves it with Button1.
        Main.MenuItem23.PerformClick()
        ' Only the .enc file exists, so no .soap copy is left beside it.
        Assert.Equal({"groups/" & ID & ".enc"}, Directory.GetFiles("groups"))

        Dim ReadBack As String = Nothing
        Answer(Of CaseSheet)(Sub(s)
                                 ReadBack = s.TextBox8.Text
                                 s.Close()
                             End Sub)
        ' Reopening must decrypt the sheet to show the saved text, while the folder still holds
        ' just the .enc file.
        Main.MenuItem23.PerformClick()
        Assert.Equal("Encrypted conclusions.", ReadBack)
        Assert.Equal({"groups/" & ID & ".enc"}, Directory.GetFiles("groups"))
    End Sub
End Class
