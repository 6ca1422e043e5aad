Imports System.Xml.Serialization

''' <summary>
''' Turns the option objects into the XML text that the activity's properties hold, and back.
''' </summary>
Public Class ObjectSerializer

    Public Shared Function Serialize(ByVal obj As Object) As String
        Using writer As New IO.StringWriter()
            Dim serializer As New XmlSerializer(obj.GetType())
            serializer.Serialize(writer, obj)
            Return writer.ToString()
        End Using
    End Function

    ''' <summary>
    ''' A new activity holds String.Empty, which gives a new, empty object.
    ''' </summary>
    Public Shared Function Deserialize(Of T As New)(ByVal text As String) As T
        If String.IsNullOrEmpty(text) Then
            Return New T()
        End If
        Using reader As New IO.StringReader(text)
            Dim serializer As New XmlSerializer(GetType(T))
            Return CType(serializer.Deserialize(reader), T)
        End Using
    End Function

End Class
