Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Namespace MacroObjects

Public Class Serializer 

    Public Sub SerializeToFile(Of T)(ByVal path As String, ByVal data As T)
        Using stream As New FileStream(path, FileMode.Create)            
            Dim ctx As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.File)
                ' Serialize objects data to stream.
                Dim binFormatter As New BinaryFormatter(Nothing, ctx)
                binFormatter.Serialize(stream, data)
            
        End Using
    End Sub

    Public Function DeserializeFromFile(Of T)(ByVal path As String) As T

        Dim data As T

        Using stream As New FileStream(path, FileMode.Open)
            Dim ctx As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.File)

            ' Deserialize objects data from stream.
            Dim binFormatter As New BinaryFormatter(Nothing, ctx)
            data = DirectCast(binFormatter.Deserialize(stream), T)

        End Using

        Return data

    End Function

End Class
End Namespace
