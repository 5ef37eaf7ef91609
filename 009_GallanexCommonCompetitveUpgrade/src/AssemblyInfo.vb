Public Class AssemblyInfo
    Dim myType As Type = GetType(AssemblyInfo)

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            Return String.Empty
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
            Dim attributes() As System.Object = myType.Assembly _
             .GetCustomAttributes(attributeType, False)
            Dim x As System.Reflection.AssemblyCopyrightAttribute = _
             CType(attributes(0), System.Reflection.AssemblyCopyrightAttribute)

            Return x.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim attributes() As System.Object = myType.Assembly _
             .GetCustomAttributes(attributeType, False)
            Dim x As System.Reflection.AssemblyCompanyAttribute = _
             CType(attributes(0), System.Reflection.AssemblyCompanyAttribute)

            Return x.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim attributes() As System.Object = myType.Assembly _
             .GetCustomAttributes(attributeType, False)
            Dim x As System.Reflection.AssemblyDescriptionAttribute = _
             CType(attributes(0), System.Reflection.AssemblyDescriptionAttribute)

            Return x.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim attributes() As System.Object = myType.Assembly _
             .GetCustomAttributes(attributeType, False)
            Dim x As System.Reflection.AssemblyProductAttribute = _
             CType(attributes(0), System.Reflection.AssemblyProductAttribute)

            Return x.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim attributes() As System.Object = myType.Assembly _
             .GetCustomAttributes(attributeType, False)
            Dim x As System.Reflection.AssemblyTitleAttribute = _
             CType(attributes(0), System.Reflection.AssemblyTitleAttribute)

            Return x.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property
End Class
