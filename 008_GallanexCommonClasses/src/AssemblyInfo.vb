Imports System.Reflection
Imports System.ComponentModel

Public Class AssemblyInfo
    Private myType As Type
    Public Sub New()
         myType = GetType(CommonPlugin)
    End Sub

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Dim tReleaseStatus As Boolean = False
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property ACTVersion() As Version
        Get
            Dim thisAssembly As System.Reflection.Assembly = Nothing
            If Reflection.Assembly.GetEntryAssembly Is Nothing Then
                thisAssembly = Reflection.Assembly.GetCallingAssembly
            Else
                thisAssembly = Reflection.Assembly.GetEntryAssembly
            End If

            Return thisAssembly.GetName.Version
        End Get
    End Property

    Public ReadOnly Property FREEWARE() As Boolean
        Get
            Dim tReleaseStatus As Boolean = True
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property NetworkVersion() As String
        Get
            Dim tReleaseStatus As String = CStr(False)
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property SKU() As String
        Get
            Dim tReleaseStatus As String = "DCCLASSES90"
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            Dim tReleaseStatus As String = ACTVersion.Major.ToString
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property WebAboutPage() As String
        Get
            Dim tReleaseStatus As String = "http://www.addonvendor.example/"
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property ProductDescription() As String
        Get
            Dim tReleaseStatus As String = "Gallanex Classes used by all Gallanex ACT Add-ons."
            Return tReleaseStatus
        End Get
    End Property

    Public ReadOnly Property RegisterFile() As String
        Get
            Dim tReleaseStatus As String = "dccls.drv"
            Return tReleaseStatus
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
            Dim atts() As Object = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyCopyrightAttribute), False)
            Dim copyrightAttribute As Reflection.AssemblyCopyrightAttribute = DirectCast(atts(0), System.Reflection.AssemblyCopyrightAttribute)
            Return copyrightAttribute.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim atts() As Object = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyCompanyAttribute), False)
            Dim companyAttribute As Reflection.AssemblyCompanyAttribute = DirectCast(atts(0), System.Reflection.AssemblyCompanyAttribute)
            Return companyAttribute.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim atts() As Object = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyDescriptionAttribute), False)
            Dim descriptionAttribute As Reflection.AssemblyDescriptionAttribute = DirectCast(atts(0), System.Reflection.AssemblyDescriptionAttribute)
            Return descriptionAttribute.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Return "Impact Suite"
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim atts() As Object = myType.Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyTitleAttribute), False)
            Dim titleAttribute As Reflection.AssemblyTitleAttribute = CType(atts(0), System.Reflection.AssemblyTitleAttribute)
            Return titleAttribute.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
