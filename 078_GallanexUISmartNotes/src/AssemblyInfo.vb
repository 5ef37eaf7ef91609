Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

#If ACT_VERSION_9 Then

<Assembly: AssemblyTitle("Smart Notes")> 
<Assembly: AssemblyDescription("This assembly adds the 'Sticky Notes' capabilities in ACT for Windows.")> 
<Assembly: AssemblyCompany("Gallanex Consulting, Inc.")> 
<Assembly: AssemblyProduct("Smart Notes")> 
<Assembly: AssemblyCopyright("Copyright 2011 - Present, Gallanex Consulting, Inc.")> 
<Assembly: AssemblyTrademark("")> 
<Assembly: CLSCompliant(False)> 

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("289E441E-4526-406e-94F8-66707D937127")> 
#End If

Public Class AssemblyInfoEx
    Dim myType As Type

    'Initializing the Type variable assign the System.Type object
    'for the license class
    Public Sub New()
        myType = GetType(SmartNotesLicense)
    End Sub
#Region " Beta and Network "

    'make sure build is set to server, etc.
    'change resource file if this is network
    Public ReadOnly Property BetaRelease() As Boolean
        Get
#If BETA_VERSION = True Then
            Return True 'for beta version
#Else
            Return False 'keep this line in, even for betas
#End If
        End Get
    End Property

    'questionable if we still need this
    Public ReadOnly Property NetworkVersion() As String
        Get
#If NETWORK_VERSION = True Then
            Return True
#Else
            Return False
#End If
        End Get
    End Property
#End Region

    'compare the Update Center SKU to what's built here
    Public ReadOnly Property SKU() As String
        Get
            Return "SNFAUSER001"
        End Get
    End Property

    'plugin file version
    Public ReadOnly Property FileVersion() As String
        Get
            Dim Info As System.Diagnostics.FileVersionInfo
            Dim Str As String
            Info = System.Diagnostics.FileVersionInfo. _
            GetVersionInfo(SmartNotesLicense.AssemblyInfo.GetType.Assembly.Location)
            Str = Info.FileVersion.ToString
            Return Str
        End Get
    End Property

    'ACT version
    Public ReadOnly Property ACTVersion() As Version
        Get
            Dim Assm As Assembly = Nothing
            If Assembly.GetEntryAssembly() Is Nothing Then
                Assm = System.Reflection.Assembly.GetCallingAssembly
            Else
                Assm = System.Reflection.Assembly.GetEntryAssembly()
            End If
            Return Assm.GetName.Version
        End Get
    End Property

    'used for the About Page
    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "http://www.notes-vendor.example/default.aspx"
        End Get
    End Property

    'description shows up in plugin manager
    Public ReadOnly Property ProductDescription() As String
        Get
            Return "Stay informed with Smart Notes."
        End Get
    End Property

    'In days if XML file goes missing
    Public ReadOnly Property TrailPeriod() As Integer
        Get
            Return 30
        End Get
    End Property

    'this is the DRV file created by the serial number tool
    Public ReadOnly Property RegisterFile() As String
        Get
            Return "dcsmt10.drv"
        End Get
    End Property

#Region " Reflection "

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
            Dim strType As Type = GetType(AssemblyCopyrightAttribute)
            Dim arrbytDefs() As Object
            Dim attrib As AssemblyCopyrightAttribute
            arrbytDefs = myType.Assembly.GetCustomAttributes(strType, False)
            attrib = DirectCast(arrbytDefs(0), AssemblyCopyrightAttribute)
            Return attrib.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim strType As Type = GetType(AssemblyCompanyAttribute)
            Dim arrbytDefs() As Object
            Dim attrib As AssemblyCompanyAttribute
            arrbytDefs = myType.Assembly.GetCustomAttributes(strType, False)
            attrib = DirectCast(arrbytDefs(0), AssemblyCompanyAttribute)
            Return attrib.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim strType As Type = GetType(AssemblyDescriptionAttribute)
            Dim arrbytDefs() As Object
            Dim attrib As AssemblyDescriptionAttribute
            arrbytDefs = myType.Assembly.GetCustomAttributes(strType, False)
            attrib = DirectCast(arrbytDefs(0), AssemblyDescriptionAttribute)
            Return attrib.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim strType As Type = GetType(AssemblyProductAttribute)
            Dim arrbytDefs() As Object
            Dim attrib As AssemblyProductAttribute
            arrbytDefs = myType.Assembly.GetCustomAttributes(strType, False)
            attrib = DirectCast(arrbytDefs(0), AssemblyProductAttribute)
            Return attrib.Product
        End Get
    End Property


    Public ReadOnly Property Title() As String
        Get
            Dim strType As Type = GetType(AssemblyTitleAttribute)
            Dim arrbytDefs() As Object
            Dim attrib As AssemblyTitleAttribute
            arrbytDefs = myType.Assembly.GetCustomAttributes(strType, False)
            attrib = DirectCast(arrbytDefs(0), AssemblyTitleAttribute)
            Return attrib.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property

    'general sub
    Public ReadOnly Property FileNamePlugin() As String
        Get
            Return Common.Utilities.Computer.JustFileNameNoExt(System.Reflection.Assembly.GetCallingAssembly.Location)
        End Get
    End Property

#End Region

End Class
