Imports System.Reflection

Public Class AssemblyInfo

#Region "DLL-related Methods"
    Private myType As Type = GetType(Global.Gallanex.ACT.PluginBuilder.Connect)
    Public ReadOnly Property FileVersion() As String
        Get
            Return FileVersionInfo.GetVersionInfo( _
                                 Global.Gallanex.ACT.PluginBuilder.Connect.AssemblyInfo.GetType().Assembly.Location). _
                                 FileVersion.ToString()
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
            Return Me.myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim attrType As Type = GetType(AssemblyCopyrightAttribute)
            Dim attributes As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            Dim attr As AssemblyCopyrightAttribute = DirectCast(attributes(0), AssemblyCopyrightAttribute)
            Return attr.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attrType As Type = GetType(AssemblyCompanyAttribute)
            Dim attributes As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            Dim attr As AssemblyCompanyAttribute = DirectCast(attributes(0), AssemblyCompanyAttribute)
            Return attr.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attrType As Type = GetType(AssemblyDescriptionAttribute)
            Dim attributes As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            Dim attr As AssemblyDescriptionAttribute = DirectCast(attributes(0), AssemblyDescriptionAttribute)
            Return attr.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim attrType As Type = GetType(AssemblyProductAttribute)
            Dim attributes As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            Dim attr As AssemblyProductAttribute = DirectCast(attributes(0), AssemblyProductAttribute)
            Return attr.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim attrType As Type = GetType(AssemblyTitleAttribute)
            Dim attributes As Object() = myType.Assembly.GetCustomAttributes(attrType, False)
            Dim attr As AssemblyTitleAttribute = DirectCast(attributes(0), AssemblyTitleAttribute)
            Return attr.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property
#End Region

End Class
