Imports System.Reflection


''' <summary>
''' Reads display metadata by reflection from the assembly that defines SDKExample.
''' </summary>
Public Class AssemblyInfo

    Private myType As Type

    Public Sub New()
        ' Every property except FileVersion resolves through this type, so they describe
        ' SDKExample's assembly rather than the calling one.
        myType = GetType(SDKExample)
    End Sub
    Public ReadOnly Property FileVersion() As String
        Get
            ' Comes from the Win32 version resource of the file on disk, which can differ from the
            ' assembly version that Version returns.
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(SDKExample.AssemblyInfo.GetType().Assembly.Location).FileVersion.ToString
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
            ' A file URI string, not a plain path.
            Return myType.Assembly.CodeBase
        End Get
    End Property
    Public ReadOnly Property Copyright() As String
        Get
            Dim copyrightAttribute As AssemblyCopyrightAttribute
            Dim attributes() As Object
            Dim copyrightType As Type

            copyrightType = GetType(AssemblyCopyrightAttribute)
            attributes = myType.Assembly.GetCustomAttributes( _
            copyrightType, False)
            ' With no such attribute the array is empty and this index throws. False is the
            ' inherit flag, which assembly lookups ignore.
            copyrightAttribute = CType(attributes(0), _
            AssemblyCopyrightAttribute)

            Return copyrightAttribute.Copyright
        End Get
    End Property
    Public ReadOnly Property Company() As String
        Get
            Dim companyAttribute As AssemblyCompanyAttribute
            Dim attributes() As Object
            Dim companyType As Type

            companyType = GetType(AssemblyCompanyAttribute)
            attributes = myType.Assembly.GetCustomAttributes( _
            companyType, False)
            companyAttribute = CType(attributes(0), _
            AssemblyCompanyAttribute)

            Return companyAttribute.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim descriptionAttribute As AssemblyDescriptionAttribute
            Dim attributes() As Object
            Dim descriptionType As Type

            descriptionType = GetType(AssemblyDescriptionAttribute)
            attributes = myType.Assembly.GetCustomAttributes( _
            descriptionType, False)
            descriptionAttribute = CType(attributes(0), _
            AssemblyDescriptionAttribute)

            Return descriptionAttribute.Description
        End Get
    End Property
    Public ReadOnly Property Product() As String
        Get
            Dim productAttribute As AssemblyProductAttribute
            Dim attributes() As Object
            Dim productType As Type

            productType = GetType(AssemblyProductAttribute)
            attributes = myType.Assembly.GetCustomAttributes( _
            productType, False)
            productAttribute = CType(attributes(0), _
            AssemblyProductAttribute)

            Return productAttribute.Product
        End Get
    End Property
    Public ReadOnly Property Title() As String
        Get
            Dim titleAttribute As AssemblyTitleAttribute
            Dim attributes() As Object
            Dim titleType As Type

            titleType = GetType(AssemblyTitleAttribute)
            attributes = myType.Assembly.GetCustomAttributes( _
            titleType, False)
            titleAttribute = CType(attributes(0), _
            AssemblyTitleAttribute)

            Return titleAttribute.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property
End Class
