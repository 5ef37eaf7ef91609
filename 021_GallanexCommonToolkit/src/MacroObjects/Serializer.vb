' Writes an object graph of any type to a file with BinaryFormatter and reads it back as a given
' type T. Saving creates or overwrites the file. Loading opens an existing file and attaches a
' TypeBinder built from T, so every type named in the stream must first match the binder's allowed
' set. Both directions use a File streaming context and close the stream through Using, even when
' the formatter throws.
Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace MacroObjects
public class Serializer
    
    Public Overloads Sub SerializeToFile(Of T)(path As String, data As T)
        ' FileMode.Create truncates an existing file, so a failed Serialize can leave a partial
        ' file behind.
        Using fs = New FileStream(path, FileMode.Create)
            Dim bf As New BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.File))
            bf.Serialize(fs, data)
        End Using
    End Sub
    
    Public Overloads Function DeserializeFromFile(Of T)(path As String) As T
        Using fs = New FileStream(path, FileMode.Open)
            Dim bf As New BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.File))
            ' A fresh binder is built on each call, so the allowed set always follows the type
            ' argument of that call.
            bf.Binder = New TypeBinder(GetType(T))
            Return  CType(bf.Deserialize(fs), T)
        End Using
    End Function
        
    ' The formatter builds only T and the types it is made of; a file that names any other type is refused
    ' before an object of that type exists.
    Private Class TypeBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        Private ReadOnly _allowed As New List(Of Type)

        Public Sub New(ByVal root As Type)
            Allow(root)
        End Sub

        Private Sub Allow(ByVal t As Type)
            ' The Contains check ends the recursion: the array form added below leads straight
            ' back to its element type, which is already present.
            If _allowed.Contains(t) Then Return
            _allowed.Add(t)
            If t.IsArray Then Allow(t.GetElementType())
            For Each arg As Type In t.GetGenericArguments()
                Allow(arg)
                ' For List(Of Integer) the walk admits List(Of Integer), Integer and Integer().
                ' Fields of T that are not generic arguments or array elements are not walked.
                Allow(arg.MakeArrayType())
            Next
        End Sub

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Type.GetType returns Nothing for a name it cannot resolve, and that case is refused
            ' the same way as a type outside the set.
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
            If t Is Nothing OrElse Not _allowed.Contains(t) Then Throw New System.Runtime.Serialization.SerializationException("Type not allowed: " & typeName)
            Return t
        End Function
    End Class

End Class
End Namespace
