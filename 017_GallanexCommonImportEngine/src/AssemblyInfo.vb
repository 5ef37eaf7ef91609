Imports System.ComponentModel.TypeConverter
Imports System.ComponentModel
Imports System.Reflection
Imports System.CodeDom.Compiler

' Provides a type wrapper that handles the many different
' ways to access an Assembly (these differences can make
' accessing an Assembly difficult to remember)

Public Class AssemblyInfo

    ''' <summary>
    ''' Every property except FileVersion reads the assembly through this type. It has to point
    ''' at a type in the target assembly before any of them is read.
    ''' </summary>
    Private myType As Type

    Public Sub New()

    End Sub

    Public ReadOnly Property FileVersion() As String
        Get
            Dim myVersion As String
            Return myVersion
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName().FullName.ToString
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim attributeType As Type = GetType(AssemblyCopyrightAttribute)

            Dim attributeValue As AssemblyCopyrightAttribute

            Dim attributes() As Object = myType.Assembly.GetCustomAttributes( _
              attributeType, False)

            ' The assembly must carry an AssemblyCopyrightAttribute. With none, attributes is
            ' empty and index 0 throws. Company, Description, Product and Title rely on the
            ' same rule for their own attribute.
            attributeValue = CType(attributes(0), AssemblyCopyrightAttribute)

            Return attributeValue.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(AssemblyCompanyAttribute)

            Dim attributeValue As AssemblyCompanyAttribute

            Dim attributes() As Object = myType.Assembly.GetCustomAttributes( _
              attributeType, False)

            attributeValue = CType(attributes(0), AssemblyCompanyAttribute)

            Return attributeValue.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(AssemblyDescriptionAttribute)

            Dim attributeValue As AssemblyDescriptionAttribute

            Dim attributes() As Object = myType.Assembly.GetCustomAttributes( _
              attributeType, False)

            attributeValue = CType(attributes(0), AssemblyDescriptionAttribute)

            Return attributeValue.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = GetType(AssemblyProductAttribute)

            Dim attributeValue As AssemblyProductAttribute

            Dim attributes() As Object = myType.Assembly.GetCustomAttributes( _
              attributeType, False)

            attributeValue = CType(attributes(0), AssemblyProductAttribute)

            Return attributeValue.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = GetType(AssemblyTitleAttribute)

            Dim attributes() As Object = myType.Assembly.GetCustomAttributes( _
              attributeType, False)

            Dim attributeValue As AssemblyTitleAttribute

            attributeValue = CType(attributes(0), AssemblyTitleAttribute)

            Return attributeValue.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            ' Gives all four parts, for example 1.2.0.0.
            Return myType.Assembly.GetName().Version.ToString
        End Get
    End Property
End Class
