Imports System.Reflection

' What the plug-in's menu item and about box show of this assembly (written: no copy in this folder; the
' plug-in reads AsmName and Product, the about box also Version and Description).
Public Class AssemblyInfo

    Private ReadOnly myType As Type = GetType(Attendee)

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Return CType(myType.Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)(0), AssemblyProductAttribute).Product
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return CType(myType.Assembly.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), False)(0), AssemblyDescriptionAttribute).Description
        End Get
    End Property

    Public ReadOnly Property Version() As Version
        Get
            Return myType.Assembly.GetName.Version
        End Get
    End Property

End Class
