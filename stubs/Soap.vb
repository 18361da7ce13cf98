' Stand-in for the SOAP formatter that Core.Communicate keeps case sheets with: Mono's own
' writes a Date field but fails to read it back (it rebuilds the Date from empty serialization
' data), so this class hands the work to Mono's formatter with a surrogate that keeps each
' Date as Mono's reader has already read it.
Imports System.IO

Namespace Global.System.Runtime.Serialization.Formatters.Soap

    Public Class SoapFormatter
        Private Const Runtime As String = "System.Runtime.Serialization.Formatters.Soap.SoapFormatter, System.Runtime.Serialization.Formatters.Soap, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
        Private ReadOnly Formatter As IFormatter = CType(Activator.CreateInstance(Type.GetType(Runtime)), IFormatter)

        Public Sub New()
            Dim Selector As New SurrogateSelector
            Selector.AddSurrogate(GetType(Date), New StreamingContext(StreamingContextStates.All), New DateAsRead)
            Formatter.SurrogateSelector = Selector
        End Sub

        Public Sub Serialize(ByVal SerializationStream As Stream, ByVal Graph As Object)
            Formatter.Serialize(SerializationStream, Graph)
        End Sub

        Public Function Deserialize(ByVal SerializationStream As Stream) As Object
            Return Formatter.Deserialize(SerializationStream)
        End Function

        Private Class DateAsRead
            Implements ISerializationSurrogate

            ' a Date is written by the formatter itself, never through here
            Public Sub GetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializationSurrogate.GetObjectData
            End Sub

            Public Function SetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal selector As ISurrogateSelector) As Object Implements ISerializationSurrogate.SetObjectData
                Return obj
            End Function
        End Class
    End Class

End Namespace
