' Supplies product metadata for the task list view: fixed values such as SKU, trial days, grace
' value, register file name and about page, plus values read by reflection from the assembly that
' contains UsrViewTaskList. The constructor captures that type once, and the reflection-based
' properties re-read its assembly on every call. Attribute properties take the first matching
' assembly attribute, so each needs that attribute to be declared. ACTVersion differs in reporting
' the entry assembly's version, or the calling assembly's when there is no entry assembly.
#Region " Imports "
Imports Gallanex.Common
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Public Class AssemblyInfoTaskList

    ''' <summary>
    ''' Anchor type whose assembly is described by AsmName, AsmFQName, CodeBase, the attribute
    ''' properties and Version; set only in the constructor.
    ''' </summary>
    Private myType As Type
    Sub New()
        myType = GetType(UsrViewTaskList)
    End Sub

#Region " Properties "
    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property NetworkVersion() As String
        Get
            ' Returned as text, unlike the Boolean BetaRelease, so callers compare strings.
            Return "False"
        End Get
    End Property

    Public ReadOnly Property SKU As String
        Get
            Return "DCTLP10"
        End Get
    End Property

    Public ReadOnly Property FileVersion As String
        Get
            ' Always Nothing, so callers must handle a null file version.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property WebAboutPage As String
        Get
            Return "https://www.products.example/TaskListPlus.aspx"
        End Get
    End Property

    ReadOnly Property ProductDescription() As String
        Get
            Return "Task List Plus is for any user who needs more power and functionality in the task list view. TLP allows: editing, colorization, calculations, organization, grouping, exporting, column formating and design in the contact list view."
        End Get
    End Property

    ReadOnly Property TrailPeriod() As Integer
        Get
            Return 30 'Days
        End Get
    End Property

    ReadOnly Property RegisterFile() As String
        Get
            Return "dctl2.drv"
        End Get
    End Property

    ReadOnly Property ACTVersion() As Version
        Get
            Dim myAsm As [Assembly] = Nothing
            ' GetEntryAssembly returns Nothing when the process was not started from a managed
            ' executable, for example when an unmanaged host loads this library.
            If Assembly.GetEntryAssembly() Is Nothing Then
                myAsm = Assembly.GetCallingAssembly()
            Else
                myAsm = [Assembly].GetEntryAssembly()
            End If
            ' The result describes the host or caller, not this library; Version reads this
            ' library's assembly instead.
            Return myAsm.GetName().Version
        End Get
    End Property

    ReadOnly Property GraceDate() As Integer
        Get
            Return 15
        End Get
    End Property

    ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString()
        End Get
    End Property

    ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName().FullName.ToString()
        End Get
    End Property

    ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    ReadOnly Property Copyright() As String
        Get
            Dim t As Type = GetType(AssemblyCopyrightAttribute)
            ' For assemblies the inherit flag has no effect; the array holds every matching
            ' attribute declared on the assembly.
            Dim info As Object() = myType.Assembly.GetCustomAttributes(t, False)
            ' Requires the attribute: with none declared the array is empty and info(0) throws
            ' IndexOutOfRangeException; Company, Description, Product and Title follow the same
            ' rule.
            Dim myInfo As AssemblyCopyrightAttribute = CType(info(0), AssemblyCopyrightAttribute)
            Return myInfo.Copyright
        End Get
    End Property

    ReadOnly Property Company() As String
        Get
            Dim t As Type = GetType(AssemblyCompanyAttribute)
            Dim info As Object() = myType.Assembly.GetCustomAttributes(t, False)
            Dim myInfo As AssemblyCompanyAttribute = CType(info(0), AssemblyCompanyAttribute)
            Return myInfo.Company
        End Get
    End Property

    ReadOnly Property Description() As String
        Get
            Dim t As Type = GetType(AssemblyDescriptionAttribute)
            Dim info As Object() = myType.Assembly.GetCustomAttributes(t, False)
            Dim myInfo As AssemblyDescriptionAttribute = CType(info(0), AssemblyDescriptionAttribute)
            Return myInfo.Description
        End Get
    End Property

    ReadOnly Property Product() As String
        Get
            Dim t As Type = GetType(AssemblyProductAttribute)
            Dim info As Object() = myType.Assembly.GetCustomAttributes(t, False)
            Dim myInfo As AssemblyProductAttribute = CType(info(0), AssemblyProductAttribute)
            Return myInfo.Product
        End Get
    End Property

    ReadOnly Property Title() As String
        Get
            Dim t As Type = GetType(AssemblyTitleAttribute)
            Dim info As Object() = myType.Assembly.GetCustomAttributes(t, False)
            Dim myInfo As AssemblyTitleAttribute = CType(info(0), AssemblyTitleAttribute)
            Return myInfo.Title
        End Get
    End Property

    ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property
#End Region
End Class
#End Region
