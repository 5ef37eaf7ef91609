Imports System.Reflection
Imports System.Resources


Public Class AssemblyInfo

    Private myType As Type = GetType(AddinModule)

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RunTimeRelease() As Boolean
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
            Return "DCDIT10" + IIf(AddinModule.AssemblyInfo.RunTimeRelease, ".R", "")
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            Return FileVersionInfo.GetVersionInfo(AddinModule.AssemblyInfo.GetType.Assembly.Location).FileVersion.ToString
        End Get
    End Property

    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "http://www.toolkit-vendor.example/CrmToolkit.aspx"
        End Get
    End Property

    Public ReadOnly Property ProductDescription() As String
        Get
            Return "Gallanex Toolkit allows you create custom tables and change top level views like 'Contacts to Customers' and 'Opportunities to Projects'."
        End Get
    End Property

    Public ReadOnly Property RegisterFile() As String
        Get
            Return "dcdit.drv"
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
            Dim attType As Type = GetType(AssemblyCopyrightAttribute)
            Dim cInfo As AssemblyCopyrightAttribute
            Dim copyrightInfo() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            cInfo = CType(copyrightInfo(0), AssemblyCopyrightAttribute)
            Return cInfo.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attType As Type = GetType(AssemblyCompanyAttribute)
            Dim cInfo As AssemblyCompanyAttribute
            Dim companyInfo() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            cInfo = CType(companyInfo(0), AssemblyCompanyAttribute)
            Return cInfo.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attType As Type = GetType(AssemblyDescriptionAttribute)
            Dim dInfo As AssemblyDescriptionAttribute
            Dim descriptionInfo() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            dInfo = CType(descriptionInfo(0), AssemblyDescriptionAttribute)
            Return dInfo.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim attType As Type = GetType(AssemblyProductAttribute)
            Dim pInfo As AssemblyProductAttribute
            Dim productInfo() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            pInfo = CType(productInfo(0), AssemblyProductAttribute)
            Return pInfo.Product + IIf(AddinModule.AssemblyInfo.RunTimeRelease, ".runtime", "")
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim attType As Type = GetType(AssemblyTitleAttribute)
            Dim titleInfo() As Object = myType.Assembly.GetCustomAttributes(attType, False)
            Dim tInfo As AssemblyTitleAttribute = CType(titleInfo(0), AssemblyTitleAttribute)
            Return tInfo.Title + IIf(AddinModule.AssemblyInfo.RunTimeRelease, ".runtime", "")
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
