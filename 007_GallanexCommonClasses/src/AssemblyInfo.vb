Imports System.Reflection
Public Class AssemblyInfo

    Private myType As Type = GetType(CommonPlugin)

    ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    ReadOnly Property ACTVersion() As Version
        Get
            Dim AssyInfo As Assembly = Nothing
            If Assembly.GetEntryAssembly Is Nothing Then
                AssyInfo = Assembly.GetCallingAssembly
            Else
                AssyInfo = Assembly.GetEntryAssembly
            End If

            Return AssyInfo.GetName.Version
        End Get
    End Property

    ReadOnly Property FREEWARE() As Boolean
        Get
            Return True
        End Get
    End Property

    ReadOnly Property NetworkVersion() As String
        Get
            'NON-NETWORK
            'SHARED/SERVER
            Return False
        End Get
    End Property

    ReadOnly Property SKU() As String
        Get
            Return "DCCLASSES90"
        End Get
    End Property

    ReadOnly Property FileVersion() As String
        Get
            Return ACTVersion.Major.ToString
        End Get
    End Property

    ReadOnly Property WebAboutPage() As String
        Get
            Return "http://www.addons.example/"
        End Get
    End Property

    ReadOnly Property ProductDescription() As String
        Get
            Return "Gallanex Classes used by all Gallanex ACT Add-ons."
        End Get
    End Property

    ReadOnly Property RegisterFile() As String
        Get
            Return "dccls.drv"
        End Get
    End Property

    ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString

        End Get
    End Property

    ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    ReadOnly Property Copyright() As String
        Get
            Dim attributeType As Type = _
            GetType(AssemblyCopyrightAttribute)
            Dim copyAttrs() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim copyrightAttr As AssemblyCopyrightAttribute = CType(copyAttrs(0), AssemblyCopyrightAttribute)
            Return copyrightAttr.Copyright
        End Get
    End Property

    ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = _
            GetType(AssemblyCompanyAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attrbute As AssemblyCompanyAttribute = CType(attrs(0), AssemblyCompanyAttribute)
            Return attrbute.Company
        End Get
    End Property

    ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = _
            GetType(AssemblyDescriptionAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attrbute As AssemblyDescriptionAttribute = CType(attrs(0), AssemblyDescriptionAttribute)
            Return attrbute.Description
        End Get
    End Property

    ReadOnly Property Product() As String
        Get
            Return "Impact Suite"
        End Get
    End Property

    ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = _
            GetType(AssemblyTitleAttribute)
            Dim attrs() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attrbute As AssemblyTitleAttribute = CType(attrs(0), AssemblyTitleAttribute)
            Return attrbute.Title
        End Get
    End Property

    ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property
End Class
