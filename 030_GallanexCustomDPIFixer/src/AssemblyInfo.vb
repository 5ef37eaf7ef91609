Imports System.Reflection

''' <summary>
''' The plug-in's own assembly attributes and file, as its About box and its registration read
''' them.
''' </summary>
Public Class AssemblyInfo
    ' Shared, as the forms read them from the type and the plug-in from its instance.
    Private Shared ReadOnly myType As Type = GetType(DPIFixer)

    Public Shared ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString()
        End Get
    End Property

    Public Shared ReadOnly Property FileVersion() As String
        Get
            Return FileVersionInfo.GetVersionInfo(myType.Assembly.Location).FileVersion.ToString()
        End Get
    End Property

    ''' <summary>The plug-in's file name without folder and extension.</summary>
    Public Shared ReadOnly Property FileNamePlugin() As String
        Get
            Return IO.Path.GetFileNameWithoutExtension(myType.Assembly.Location)
        End Get
    End Property

    Public Shared ReadOnly Property Copyright() As String
        Get
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
            If attributes.Length = 0 Then Return String.Empty
            Return CType(attributes(0), AssemblyCopyrightAttribute).Copyright
        End Get
    End Property

    Public Shared ReadOnly Property Company() As String
        Get
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)
            If attributes.Length = 0 Then Return String.Empty
            Return CType(attributes(0), AssemblyCompanyAttribute).Company
        End Get
    End Property

    Public Shared ReadOnly Property Product() As String
        Get
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
            If attributes.Length = 0 Then Return String.Empty
            Return CType(attributes(0), AssemblyProductAttribute).Product
        End Get
    End Property

    Public Shared ReadOnly Property Title() As String
        Get
            Dim attributes() As Object = myType.Assembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)
            If attributes.Length = 0 Then Return String.Empty
            Return CType(attributes(0), AssemblyTitleAttribute).Title
        End Get
    End Property

    Public Shared ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property

End Class
