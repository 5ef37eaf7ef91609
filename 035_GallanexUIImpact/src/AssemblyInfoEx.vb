' Exposes version, identity and descriptive metadata read by reflection, mostly from the assembly
' that defines ImpactforACT. The constructor captures that type once in myType, and most
' properties read its assembly again on every call, so nothing is cached. ACTVersion,
' FileNamePlugin and FileVersion look at the entry, calling or AssemblyInfo assemblies instead, so
' their answers depend on who calls them.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Gallanex.Common.Utilities

Public Class AssemblyInfoEx
    ''' <summary>
    ''' Anchor type whose assembly supplies the name, version and attribute values; it is set only
    ''' in the constructor.
    ''' </summary>
    Private myType As Type
    Private _NetworkVersion As Boolean = False
    Sub New()
        myType = GetType(ImpactforACT)
    End Sub
    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property NetworkVersion() As String
        Get
            Return _NetworkVersion
        End Get
    End Property

    Public ReadOnly Property FileVersion As String
        Get
            ' Reads the file version resource of the file on disk behind the runtime type of
            ' ImpactforACT.AssemblyInfo, which can differ from the assembly version that Version
            ' returns.
            Return FileVersionInfo.GetVersionInfo(ImpactforACT.AssemblyInfo.GetType.Assembly.Location).FileVersion
        End Get
    End Property
    Public ReadOnly Property ACTVersion() As Version
        Get

            Dim curAsm As System.Reflection.Assembly = Nothing

            ' GetEntryAssembly is Nothing when the process was not started from a managed
            ' executable, so the getter falls back to the assembly that called it.
            If Assembly.GetEntryAssembly() Is Nothing Then
                curAsm = Assembly.GetCallingAssembly
            Else
                curAsm = Assembly.GetEntryAssembly
            End If

            Return curAsm.GetName.Version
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
    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property
    Public ReadOnly Property Copyright() As String
        Get
            Dim attType As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim myAttrs() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            ' The assembly must carry this attribute: with none, myAttrs is empty and reading
            ' element 0 throws; Company and Description follow the same rule.
            Dim myAttr As AssemblyCopyrightAttribute = CType(myAttrs(0), AssemblyCopyrightAttribute)
            Return myAttr.Copyright
        End Get
    End Property
    Public ReadOnly Property Company() As String
        Get
            Dim attType As Type = GetType(AssemblyCompanyAttribute)
            Dim myAttrs() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            Dim myAttr As AssemblyCompanyAttribute = CType(myAttrs(0), AssemblyCompanyAttribute)
            Return myAttr.Company
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Dim attType As Type = GetType(AssemblyDescriptionAttribute)
            Dim myAttrs() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            Dim myAttr As AssemblyDescriptionAttribute = CType(myAttrs(0), AssemblyDescriptionAttribute)

            Return myAttr.Description
        End Get
    End Property

    Public ReadOnly Property FileNamePlugin() As String
        Get
            ' GetCallingAssembly resolves to whichever assembly invoked this getter, so the
            ' returned name, without folder or extension, changes with the caller.
            Return Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.Reflection.Assembly.GetCallingAssembly.Location)
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property
End Class
