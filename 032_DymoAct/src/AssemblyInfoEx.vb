' Reports version, naming and attribute metadata by reflection over several assemblies: the one
' that declares GallanexDymo, the file holding this class, and the entry or calling assembly. Each
' property is worked out again on every read. The only state is the fixed type reference and a
' network flag that stays False.
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection


Public Class AssemblyInfoEx
    Dim myType As Type = GetType(GallanexDymo)

    ' Beta Release flag
    Public ReadOnly Property BetaRelease() As Boolean
        Get

            ' change to true for Beta release
            Return False

        End Get
    End Property
    Private _NetworkVersion As Boolean = False
    Public ReadOnly Property NetworkVersion() As String
        Get
            ' The String property converts the Boolean implicitly, so callers get the text
            ' "False".
            Return _NetworkVersion
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            ' This reads the Win32 file version resource of the file holding this class, which can
            ' differ from the assembly version that Version returns.
            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Me.GetType().Assembly.Location)
            Return versionInfo.FileVersion
        End Get
    End Property

    Public ReadOnly Property ACTVersion() As Version
        Get
            Dim asm As System.Reflection.Assembly = Nothing
            ' GetEntryAssembly is Nothing when managed code is started from unmanaged code, so the
            ' fallback uses the assembly whose code called this getter.
            If (Reflection.Assembly.GetEntryAssembly Is Nothing) Then
                asm = Reflection.Assembly.GetCallingAssembly()
            Else
                asm = Reflection.Assembly.GetEntryAssembly()
            End If
            Return asm.GetName().Version
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return (Me.myType.Assembly.GetName().Name.ToString())
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return (Me.myType.Assembly.GetName().FullName.ToString())
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return (Me.myType.Assembly.CodeBase)
        End Get
    End Property

    ' Return copyright string from assembly.
    Public ReadOnly Property Copyright() As String
        Get
            Dim attType As Type = GetType(AssemblyCopyrightAttribute)
            Dim attribs() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            ' A matching attribute must exist; an empty array makes index 0 throw.
            Dim attribSingle As AssemblyCopyrightAttribute = CType(attribs(0), AssemblyCopyrightAttribute)
            Return attribSingle.Copyright
        End Get
    End Property

    ' Return Company string from assembly.
    Public ReadOnly Property Company() As String
        Get
            Dim attType As Type = GetType(AssemblyCompanyAttribute)
            Dim attribs() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            Dim attribSingle As AssemblyCompanyAttribute = CType(attribs(0), AssemblyCompanyAttribute)
            Return attribSingle.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attType As Type = GetType(AssemblyDescriptionAttribute)
            Dim attribs() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            Dim attribSingle As AssemblyDescriptionAttribute = CType(attribs(0), AssemblyDescriptionAttribute)
            Return attribSingle.Description
        End Get
    End Property



    Public ReadOnly Property FileNamePlugin() As String          ' not including extension
        Get
            ' GetCallingAssembly depends on who reads this property; a caller loaded from Foo.dll
            ' yields "Foo".
            Return System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetCallingAssembly.Location)
        End Get
    End Property
    Public ReadOnly Property Version() As String
        Get
            Return Me.myType.Assembly.GetName().Version.ToString
        End Get
    End Property


End Class
