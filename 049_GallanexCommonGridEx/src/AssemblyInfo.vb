Imports System.Reflection

Public Class AssemblyInfo
    Private myType As Type = GetType(AssemblyInfo)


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
            Dim fv As System.Diagnostics.FileVersionInfo
            fv = System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Application.GetType.Assembly.Location)
            Return fv.FileVersion.ToString
        End Get
    End Property

    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "http://www.ZennoZa.com"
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
            Dim Types As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(Types, False)
            Dim atr As AssemblyCopyrightAttribute
            atr = attributes(0)
            Return atr.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim Types As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(Types, False)
            Dim atr As AssemblyCompanyAttribute
            atr = attributes(0)
            Return atr.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Try
                Dim Types As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
                Dim attributes() As Object = myType.Assembly.GetCustomAttributes(Types, False)
                Dim atr As AssemblyDescriptionAttribute
                atr = attributes(0)
                Return atr.Description
            Catch ex As Exception
                Return "Gallanex.Common.GridEx"
            End Try
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim Types As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(Types, False)
            Dim atr As AssemblyProductAttribute
            atr = attributes(0)
            Return atr.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim Types As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(Types, False)
            Dim atr As AssemblyTitleAttribute
            atr = attributes(0)
            Return atr.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
