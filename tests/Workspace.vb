Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works in a fresh working folder with its own database. The program's dialogs are
''' answered by timers that find them among the open forms, and what the program opens goes to
''' a stand-in xdg-open that writes the name to the file Opened.
''' </summary>
Public MustInherit Class Workspace
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "forensicscan-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Opened As String = Path.Combine(Folder, "opened")
    Private ReadOnly Previous As String = Environment.CurrentDirectory
    Private ReadOnly PreviousPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly Timers As New List(Of Timer)

    Protected Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "bin"))
        Environment.CurrentDirectory = Folder
        FileData.ConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder & "/_00db;"
        FileData.ActiveReportGroup = ""
        FileData.sInfo = New FileData.SecurityInfo With {.Password = ""}
        QuaraliaForm.EfxEnabled = False
        Dim Opener As String = Path.Combine(Folder, "bin", "xdg-open")
        File.WriteAllText(Opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Opened & """" & vbLf)
        Shell("chmod +x " & Opener, AppWinStyle.Hide, True)
        Environment.SetEnvironmentVariable("PATH", Path.GetDirectoryName(Opener) & ":" & PreviousPath)
    End Sub

    ' once a visible form passes Find, runs Act on it
    Protected Sub Answer(ByVal Find As Func(Of Form, Boolean), ByVal Act As Action(Of Form))
        Dim Poll As New Timer With {.Interval = 50}
        Timers.Add(Poll)
        AddHandler Poll.Tick, Sub()
                                  For Each Open As Form In Application.OpenForms
                                      If Open.Visible AndAlso Find(Open) Then
                                          Poll.Stop()
                                          Act(Open)
                                          Exit For
                                      End If
                                  Next
                              End Sub
        Poll.Start()
    End Sub

    Protected Sub Answer(Of T As Form)(ByVal Act As Action(Of T))
        Answer(Function(f) TypeOf f Is T, Sub(f) Act(DirectCast(f, T)))
    End Sub

    ' answers the next message box with Result
    Protected Sub AnswerMessage(ByVal Result As DialogResult)
        Answer(Function(f) f.GetType.Name = "MessageBoxForm", Sub(f) f.DialogResult = Result)
    End Sub

    ' the name the program last handed to xdg-open, which runs on its own
    Protected Function OpenedName() As String
        For Wait As Integer = 1 To 100
            If File.Exists(Opened) AndAlso File.ReadAllText(Opened).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return File.ReadAllLines(Opened).Last()
    End Function

    ' starts the program as its Main does; the Register window that comes first is closed
    Protected Function StartProgram() As FileData
        Answer(Of Register)(Sub(r) r.Close())
        Dim Main As New FileData
        Main.Show()
        Return Main
    End Function

    ' writes a case row, as CaseCreate does, and returns its ID
    Protected Function AddCase(ByVal Name As String) As Long
        Query("INSERT INTO Groups ([Group Name], Created, Notes) VALUES (?, '2026-01-02 03:04:05.000', ?)", Name, "Notes of " & Name)
        Return CLng(Query("SELECT ID FROM Groups WHERE [Group Name] = ?", Name)(0)(0))
    End Function

    ' makes a listed case the active one through the Open Case button
    Protected Sub OpenCase(ByVal Main As FileData, ByVal Name As String)
        Main.TabControl1.SelectedTab = Main.TabPage6
        Main.ListBox1.SelectedItem = Name
        Main.Button8.PerformClick()
    End Sub

    ' starts the program with password "pw" and encryption on, and opens a listed case
    Protected Function StartEncrypted(ByVal Name As String) As FileData
        Query("UPDATE Security SET HASH = ?, Encrypt = 1", Core.Evvetia.EncryptPassword("pw"))
        Answer(Of GateKeeper)(Sub(g)
                                  g.TextBox1.Text = "pw"
                                  g.Button1.PerformClick()
                              End Sub)
        Dim Main As FileData = StartProgram()
        OpenCase(Main, Name)
        Return Main
    End Function

    ' runs SQL on the working folder's database, which is made from _00db.sql when missing
    Protected Function Query(ByVal Sql As String, ByVal ParamArray Values() As Object) As List(Of Object())
        Dim Database As String = Path.Combine(Folder, "_00db")
        Dim IsNew As Boolean = Not File.Exists(Database)
        Dim Rows As New List(Of Object())
        Using Connection As New SqliteConnection("Data Source=" & Database & ";Version=3;Journal Mode=WAL")
            Connection.Open()
            If IsNew Then
                Call New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "_00db.sql")), Connection).ExecuteNonQuery()
            End If
            Dim Command As New SqliteCommand(Sql, Connection)
            For Each Value As Object In Values
                Command.Parameters.Add(New SqliteParameter With {.Value = Value})
            Next
            Using Reader As SqliteDataReader = Command.ExecuteReader()
                While Reader.Read()
                    Dim Row(Reader.FieldCount - 1) As Object
                    Reader.GetValues(Row)
                    Rows.Add(Row)
                End While
            End Using
        End Using
        Return Rows
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Poll As Timer In Timers
            Poll.Dispose()
        Next
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Open.Dispose()
        Next
        Environment.CurrentDirectory = Previous
        Environment.SetEnvironmentVariable("PATH", PreviousPath)
        Directory.Delete(Folder, True)
    End Sub
End Class
