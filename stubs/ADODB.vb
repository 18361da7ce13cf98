' Stand-in for the ADODB COM library (Stream and Recordset), which does not exist without COM:
' CreateObject("ADODB.Stream") and CreateObject("ADODB.Recordset") find these classes by their
' ProgId. Only the members the index.dat extraction calls. A long-text field (201) turns bytes
' into text one char a byte through the ANSI code page, as ADO does, so Asc gives each byte back.
Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Global.ADODB

    <ProgId("ADODB.Stream")> _
    Public Class Stream
        Public Type As Integer
        Private Data As Byte()

        Public Sub Open()
        End Sub

        Public Sub LoadFromFile(ByVal FileName As String)
            Data = IO.File.ReadAllBytes(FileName)
        End Sub

        Public Function Read() As Byte()
            Return Data
        End Function

        Public Sub Close()
            Data = Nothing
        End Sub
    End Class

    <ProgId("ADODB.Recordset")> _
    Public Class Recordset
        Public ReadOnly Fields As New Fields

        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                Return Fields(Name)
            End Get
        End Property

        Public Sub Open()
        End Sub

        Public Sub AddNew()
        End Sub

        Public Sub Update()
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly Named As New Collections.Generic.Dictionary(Of String, Field)

        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                Return Named(Name)
            End Get
        End Property

        Public Sub Append(ByVal Name As String, ByVal Type As Integer, ByVal DefinedSize As Integer)
            Named(Name) = New Field(Type)
        End Sub
    End Class

    Public Class Field
        Private Const adLongVarChar As Integer = 201
        Private ReadOnly Type As Integer
        Private ReadOnly Data As New Collections.Generic.List(Of Byte)
        Private ReadOnly Ansi As Text.Encoding = Text.Encoding.GetEncoding(CultureInfo.CurrentCulture.TextInfo.ANSICodePage)

        Friend Sub New(ByVal Type As Integer)
            Me.Type = Type
        End Sub

        Public Sub AppendChunk(ByVal Chunk As Object)
            If TypeOf Chunk Is String Then
                Data.AddRange(Ansi.GetBytes(CStr(Chunk)))
            Else
                Data.AddRange(CType(Chunk, Byte()))
            End If
        End Sub

        Public Function GetChunk(ByVal Length As Integer) As Byte()
            Return Data.GetRange(0, Math.Min(Length, Data.Count)).ToArray()
        End Function

        Public ReadOnly Property Value() As Object
            Get
                If Type = adLongVarChar Then Return Ansi.GetString(Data.ToArray())
                Return Data.ToArray()
            End Get
        End Property
    End Class

End Namespace
