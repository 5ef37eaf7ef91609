Public Class AssemblyInfoEx

    ''' <summary>
    ''' Every property that reads myType.Assembly describes this assembly, whichever assembly
    ''' calls it.
    ''' </summary>
    Dim myType As Type = GetType(AssemblyInfoEx)

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

#Region "    Obsolete Properties"

    ''' <remarks>Does not appear to be implemented</remarks>
    Public ReadOnly Property NetworkVersion() As String
        Get
            Dim lpszNetworkFileCodeBase As String
            lpszNetworkFileCodeBase = _NetworkVersion
            Return lpszNetworkFileCodeBase
        End Get
    End Property
    Private _NetworkVersion As Boolean = False
#End Region

    ''' <summary>
    ''' Returns the version of the current Assembly as a string.
    ''' </summary>
    Public ReadOnly Property FileVersion() As String
        Get
            'Return the version of the current Assembly through current running Exe Name.Exe (use file Properties)
            '  Gets mapped to the StringFileInfo structure parsed from the Version Resource.
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(myType.Assembly.Location).FileVersion
        End Get
    End Property

    Public ReadOnly Property ACTVersion() As Version
        Get
            Dim myAsm As Reflection.Assembly
            ' GetEntryAssembly is Nothing when an unmanaged host started the process, so the
            ' caller's assembly version is used instead.
            If Reflection.Assembly.GetEntryAssembly Is Nothing Then
                myAsm = Reflection.Assembly.GetCallingAssembly
            Else
                myAsm = Reflection.Assembly.GetEntryAssembly
            End If
            Return (myAsm.GetName.Version)
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    ''' <summary>
    ''' Returns the file URI for this Assembly Name
    '''  or the location (in Partial CodeBase format) of the Assembly
    '''  before shadow copying.
    ''' </summary>
    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            ' Requires an AssemblyCopyrightAttribute. If there is none, the array is empty and
            ' indexing it throws.
            Dim myAttributes As Object() = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyCopyrightAttribute), False)
            Dim myCopyright As System.Reflection.AssemblyCopyrightAttribute = CType(myAttributes(0), System.Reflection.AssemblyCopyrightAttribute)
            Return myCopyright.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            ' Requires an AssemblyCompanyAttribute. If there is none, indexing the empty array
            ' throws.
            Dim myAttributes As Object() = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyCompanyAttribute), False)
            Dim myCompany As System.Reflection.AssemblyCompanyAttribute = CType(myAttributes(0), System.Reflection.AssemblyCompanyAttribute)
            Return myCompany.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            ' Requires an AssemblyDescriptionAttribute. If there is none, indexing the empty array
            ' throws.
            Dim myAttributes As Object() = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyDescriptionAttribute), False)
            Dim myDescription As System.Reflection.AssemblyDescriptionAttribute = CType(myAttributes(0), System.Reflection.AssemblyDescriptionAttribute)
            Return myDescription.Description
        End Get
    End Property

    Public ReadOnly Property FileNamePlugin() As String
        Get
            ' Names the assembly calling this getter, not this one. For example, a path ending in
            ' Plugin.dll gives "Plugin".
            Return System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetCallingAssembly.Location)
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
