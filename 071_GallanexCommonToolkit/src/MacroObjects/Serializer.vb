' Writes any value to a file with BinaryFormatter and reads it back as a requested type. Reading
' attaches a TypeBinder, seeded with that type, to the formatter before it starts.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Namespace MacroObjects

Public Class Serializer 

    Public Sub SerializeToFile(Of T)(ByVal path As String, ByVal data As T)
        ' FileMode.Create replaces an existing file at this path or makes a new one.
        Using stream As New FileStream(path, FileMode.Create)            
            Dim ctx As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.File)
                ' Serialize objects data to stream.
                Dim binFormatter As New BinaryFormatter(Nothing, ctx)
                binFormatter.Serialize(stream, data)
            
        End Using
    End Sub

    Public Function DeserializeFromFile(Of T)(ByVal path As String) As T

        Dim data As T

        ' FileMode.Open throws if the file does not exist.
        Using stream As New FileStream(path, FileMode.Open)
            Dim ctx As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.File)

            ' Deserialize objects data from stream.
            Dim binFormatter As New BinaryFormatter(Nothing, ctx)
            ' Set before Deserialize so that every type name in the stream is resolved through the
            ' binder.
            binFormatter.Binder = New TypeBinder(GetType(T))
            ' If the root object is an allowed type other than T, DirectCast throws
            ' InvalidCastException.
            data = DirectCast(binFormatter.Deserialize(stream), T)

        End Using

        Return data

    End Function

    ' The formatter builds only T and the types it is made of; a file that names any other type is refused
    ' before an object of that type exists.
    Private Class TypeBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        Private ReadOnly _allowed As New List(Of Type)

        Public Sub New(ByVal root As Type)
            Allow(root)
        End Sub

        ''' <summary>
        ''' Follows array element types and generic arguments, and adds each argument's array type.
        ''' The Contains check ends the recursion. Example: List(Of Integer()) adds Integer(), then
        ''' Integer, then Integer()().
        ''' </summary>
        Private Sub Allow(ByVal t As Type)
            If _allowed.Contains(t) Then Return
            _allowed.Add(t)
            If t.IsArray Then Allow(t.GetElementType())
            For Each arg As Type In t.GetGenericArguments()
                Allow(arg)
                Allow(arg.MakeArrayType())
            Next
        End Sub

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Type.GetType returns Nothing for a name it cannot resolve, and the next line rejects
            ' that case too.
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
            If t Is Nothing OrElse Not _allowed.Contains(t) Then Throw New System.Runtime.Serialization.SerializationException("Type not allowed: " & typeName)
            Return t
        End Function
    End Class

End Class
End Namespace
