Imports System
Imports System.IO
Imports System.Reflection

Public Class AssemblyInfo

    ''' <summary>
    ''' Every reflection-based property below reads myType.Assembly, so the metadata reported is
    ''' that of the assembly where Toolkit is compiled, not of the host or a calling assembly.
    ''' </summary>
    Private myType As Type = GetType(Toolkit)

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property FREEWARE() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property NetworkVersion() As String
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SKU() As String
        Get
            Return "DCDIT10"
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            ' Reached through the shared Toolkit.AssemblyInfo instance. FileVersionInfo reads the
            ' Win32 file-version resource of the assembly file on disk, which can differ from the
            ' Version property below, since that one comes from the assembly identity.
            Return FileVersionInfo.GetVersionInfo(Toolkit.AssemblyInfo.GetType.Assembly.Location).FileVersion.ToString ' Assembly file 
        End Get
    End Property

    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "http://www.addonvendor.example/ACTToolkit.aspx"
        End Get
    End Property

    Public ReadOnly Property ProductDescription() As String
        Get
            Return "Gallanex Toolkit allows you to change top level views names like 'Contacts to Customers' and 'Opportunities to Projects'."
        End Get
    End Property

    Public ReadOnly Property RegisterFile() As String
        Get
            Return "dcdit.drv"
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString()
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString()
        End Get
    End Property


    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            ' The False inherit flag has no effect for assemblies. This array is empty unless the
            ' assembly declares AssemblyCopyrightAttribute, and then attrs(0) throws
            ' IndexOutOfRangeException; the four properties below share this precondition for
            ' their own attribute.
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(t, False)
            Return CType(attrs(0), System.Reflection.AssemblyCopyrightAttribute).Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(t, False)
            Return CType(attrs(0), System.Reflection.AssemblyCompanyAttribute).Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(t, False)
            Return CType(attrs(0), System.Reflection.AssemblyDescriptionAttribute).Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(t, False)
            Return CType(attrs(0), System.Reflection.AssemblyProductAttribute).Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(t, False)
            Return CType(attrs(0), System.Reflection.AssemblyTitleAttribute).Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString()
        End Get
    End Property


End Class
