' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which has no Linux build:
' the OleDb classes and members the program calls, doing the work with SQLite
' (Mono.Data.Sqlite) on the file named by "Data Source=". Parameters bind by position, as
' OLE DB's ? does. Jet syntax that SQLite lacks is translated: DELETE * FROM, #date# literals
' and SELECT @@Identity. A missing database file is created from _00db.sql beside the program.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Sqlite As SqliteConnection
        Private ReadOnly FileName As String

        Public Sub New(ByVal ConnectionString As String)
            FileName = Regex.Match(If(ConnectionString, ""), "Data Source=([^;]*)").Groups(1).Value.Replace("\", "/")
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Dim IsNew As Boolean = Not File.Exists(FileName)
            ' write-ahead logging lets one connection write while another reads, as Jet does
            Sqlite = New SqliteConnection("Data Source=" & FileName & ";Version=3;Journal Mode=WAL")
            Sqlite.Open()
            If IsNew Then
                Dim Schema As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "_00db.sql")
                Dim Create As New SqliteCommand(File.ReadAllText(Schema), Sqlite)
                Create.ExecuteNonQuery()
            End If
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        ' dates are stored as text that sorts and compares in time order
        Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
        Public Connection As OleDbConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return ToSqlite().ExecuteScalar()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        ' the command in SQLite's terms; string literals are left as they are
        Private Function ToSqlite() As SqliteCommand
            Dim Sql As String = Regex.Replace(CommandText, "'(?:[^']|'')*'|#([^#']+)#", _
                Function(m As Match) If(m.Groups(1).Success, "'" & Date.Parse(m.Groups(1).Value).ToString(DateFormat) & "'", m.Value))
            Sql = Regex.Replace(Sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "^\s*SELECT\s+@@Identity\s*$", "SELECT last_insert_rowid()", RegexOptions.IgnoreCase)
            Dim Command As New SqliteCommand(Sql, Connection.Sqlite)
            For Each Parameter As OleDbParameter In Parameters.Items
                Dim Value As Object = If(Parameter.Value, DBNull.Value)
                If TypeOf Value Is Date Then Value = CDate(Value).ToString(DateFormat)
                Command.Parameters.Add(New SqliteParameter With {.Value = Value})
            Next
            Return Command
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New Collections.Generic.List(Of OleDbParameter)

        Public Function Add(ByVal Name As String, ByVal Type As OleDbType) As OleDbParameter
            Dim Parameter As New OleDbParameter
            Items.Add(Parameter)
            Return Parameter
        End Function

        Public Function AddWithValue(ByVal Name As String, ByVal Value As Object) As OleDbParameter
            Dim Parameter As OleDbParameter = Add(Name, OleDbType.Variant)
            Parameter.Value = Value
            Return Parameter
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal Reader As SqliteDataReader)
            Me.Reader = Reader
        End Sub

        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return Reader(Name)
            End Get
        End Property

        Public ReadOnly Property IsClosed() As Boolean
            Get
                Return Reader.IsClosed
            End Get
        End Property

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace
