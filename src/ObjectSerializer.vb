Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Turns a value into XML text and back.
''' </summary>
Public Class ObjectSerializer

    Public Shared Function Serialize(ByVal value As Object) As String
        Using writer As New StringWriter
            Dim serializer As New XmlSerializer(value.GetType)
            serializer.Serialize(writer, value)
            Return writer.ToString
        End Using
    End Function

    ''' <summary>
    ''' Empty or Nothing text gives a new T with its defaults.
    ''' </summary>
    Public Shared Function Deserialize(Of T As New)(ByVal text As String) As T
        If String.IsNullOrEmpty(text) Then
            Return New T
        End If
        Using reader As New StringReader(text)
            Dim serializer As New XmlSerializer(GetType(T))
            Return serializer.Deserialize(reader)
        End Using
    End Function

End Class
