Imports System.Reflection

Public Class AssemblyInfo

    Private myType As Type


    Public ReadOnly Property BetaRelease() As String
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
            Return "DCGRIDEX"
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Application.GetType.Assembly.Location).FileVersion.ToString
        End Get
    End Property

    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "https://www.productsite.example"
        End Get
    End Property

    Public ReadOnly Property ProductDescription() As String
        Get
            Return "Gallanex Computing"
        End Get
    End Property

    Public ReadOnly Property TrailPeriod() As Integer
        Get
            Return 30
        End Get
    End Property

    Public ReadOnly Property RegisterFile() As String
        Get
            Return "dcgrdex.drv"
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
            Dim atts As Object() = myType.Assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
            Dim att As AssemblyCopyrightAttribute = CType(atts(0), AssemblyCopyrightAttribute)
            Return att.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim atts As Object() = myType.Assembly.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)
            Dim att As AssemblyCompanyAttribute = CType(atts(0), AssemblyCompanyAttribute)
            Return att.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Try
                Dim atts As Object() = myType.Assembly.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), False)
                Dim att As AssemblyDescriptionAttribute = CType(atts(0), AssemblyDescriptionAttribute)
                Return att.Description
            Catch ex As Exception
                Return "Gallanex.Common.GridEx"
            End Try
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim atts As Object() = myType.Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
            Dim att As AssemblyProductAttribute = CType(atts(0), AssemblyProductAttribute)
            Return att.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim atts As Object() = myType.Assembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)
            Dim att As AssemblyTitleAttribute = CType(atts(0), AssemblyTitleAttribute)
            Return att.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
