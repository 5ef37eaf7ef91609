' Exposes identity and version details of the assembly that defines CallMonitoring as read-only
' properties, each computed by reflection on every access. The constructor stores that type once,
' and most properties read its assembly's name, version, code base or custom attributes.
' ACTVersion and FileNamePlugin instead inspect the entry or calling assembly, and FileVersion
' reads file metadata for the assembly of CallMonitoring.AssemblyInfo's runtime type.
Imports System.Reflection
Imports Act.Shared

Public Class AssemblyInfoEx
    Private myType As Type
    Private _NetworkVersion As Boolean = False

    Public Sub New()
        ' VB names ignore case, so this assigns the myType field that the name, version, code base
        ' and attribute properties all read.
        MyType = GetType(CallMonitoring)
    End Sub

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return True

        End Get
    End Property

    Public ReadOnly Property NetworkVersion() As String
        Get
            ' CStr gives "True" or "False"; since the field is only set by its initializer, this
            ' yields "False".
            Return CStr(_NetworkVersion)
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(CallMonitoring.AssemblyInfo.GetType.Assembly.Location).FileVersion
        End Get
    End Property

    Public ReadOnly Property ACTVersion() As Version
        Get
            Dim asm As Reflection.Assembly = Nothing
            ' The entry assembly is Nothing when a non-managed host loads this code, so the
            ' version then comes from the assembly whose code called this getter.
            If Reflection.Assembly.GetEntryAssembly() Is Nothing Then
                asm = Reflection.Assembly.GetCallingAssembly
            Else
                asm = Reflection.Assembly.GetEntryAssembly
            End If
            Return asm.GetName.Version()
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return MyType.Assembly.GetName.Name.ToString
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return MyType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return MyType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim attType As Type = GetType(AssemblyCopyrightAttribute)
            ' An empty array makes the index below throw IndexOutOfRangeException instead of
            ' returning Nothing.
            Dim attributes() As Object = MyType.Assembly.GetCustomAttributes(attType, False)

            ' Must have at least one!
            Dim attCopyright As AssemblyCopyrightAttribute = _
                DirectCast(attributes(0), AssemblyCopyrightAttribute)

            Return attCopyright.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attType As Type = GetType(AssemblyCompanyAttribute)
            Dim attributes() As Object = MyType.Assembly.GetCustomAttributes(attType, False)

            ' Must have at least one!
            Dim attCompany As AssemblyCompanyAttribute = _
                DirectCast(attributes(0), AssemblyCompanyAttribute)

            Return attCompany.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attType As Type = GetType(AssemblyDescriptionAttribute)

            ' Get all attributes for the .NET assembly that have this type.
            ' There can be more than one.
            Dim attributes() As Object = MyType.Assembly.GetCustomAttributes(attType, False)

            ' Must have at least one!
            Dim attDescription As AssemblyDescriptionAttribute = _
                DirectCast(attributes(0), AssemblyDescriptionAttribute)

            Return attDescription.Description
        End Get
    End Property
    Public ReadOnly Property FileNamePlugin() As String
        Get
            ' For a caller loaded from Foo.Plugin.dll, this returns "Foo.Plugin".
            Return IO.Path.GetFileNameWithoutExtension(Assembly.GetCallingAssembly.Location)
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return MyType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
