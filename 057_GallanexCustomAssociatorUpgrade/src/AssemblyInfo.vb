Public Class AssemblyInfo
    Private myType As Type

    Public Sub New()
        myType = GetType(UpgradeTheAssociator)
    End Sub

    Public ReadOnly Property FileVersion() As String
        Get
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(UpgradeTheAssociator.AssemblyInfo.GetType().Assembly.Location).FileVersion.ToString()
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString()
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName().FullName.ToString()
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim attribute As System.Reflection.AssemblyCopyrightAttribute
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            attribute = CType(attributes(0), System.Reflection.AssemblyCopyrightAttribute)
            Return attribute.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim attribute As System.Reflection.AssemblyCompanyAttribute
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            attribute = CType(attributes(0), System.Reflection.AssemblyCompanyAttribute)
            Return attribute.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim attribute As System.Reflection.AssemblyDescriptionAttribute
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            attribute = CType(attributes(0), System.Reflection.AssemblyDescriptionAttribute)
            Return attribute.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim attribute As System.Reflection.AssemblyProductAttribute
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            attribute = CType(attributes(0), System.Reflection.AssemblyProductAttribute)
            Return attribute.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attribute As System.Reflection.AssemblyTitleAttribute = CType(attributes(0), System.Reflection.AssemblyTitleAttribute)
            Return attribute.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property
End Class
