Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace MacroObjects
public class Serializer
    
    Public Overloads Sub SerializeToFile(Of T)(path As String, data As T)
        Using fs = New FileStream(path, FileMode.Create)
            Dim bf As New BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.File))
            bf.Serialize(fs, data)
        End Using
    End Sub
    
    Public Overloads Function DeserializeFromFile(Of T)(path As String) As T
        Using fs = New FileStream(path, FileMode.Open)
            Dim bf As New BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.File))
            Return  CType(bf.Deserialize(fs), T)
        End Using
    End Function
        
End Class
End Namespace
