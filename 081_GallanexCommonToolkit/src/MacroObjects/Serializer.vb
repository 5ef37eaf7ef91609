Imports System
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Namespace MacroObjects
Public Class Serializer

    Public Sub SerializeToFile(Of T)(ByVal path As String, ByVal data As T)
        Using stream As New FileStream(path, FileMode.Create)
            Dim formatter As New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
            formatter.Serialize(stream, data)
        End Using
    End Sub

    Public Function DeserializeFromFile(Of T)(ByVal path As String) As T
        Using stream As New FileStream(path, FileMode.Open)
            Dim formatter As New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
            Return DirectCast(formatter.Deserialize(stream), T)
        End Using
    End Function

End Class
End Namespace
