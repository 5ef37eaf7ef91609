' Holds process-wide shared state for the document engine, a helper that detects and ends
' processes named winword, and a set of read-only product and assembly properties built on
' reflection. The five template DataSets and the AssemblyInfo instance are Shared fields. They are
' created once when DocEngine is first used, and every caller sees the same objects. Most
' AssemblyInfo properties describe the assembly that defines DocEngine, while ACTVersion prefers
' the process entry assembly. A nested Recipient type carries a contact's name, email and
' identifier together.
Imports System
Imports System.Reflection
Imports System.Security.Permissions
Imports System.Diagnostics
Imports Pw = Gallanex.AI.Pw
Partial Friend Class DocEngine
    Friend Shared FirstTime As Boolean = True
    ''' <summary>
    ''' Each shared DataSet starts with no tables and is shared by every caller, so code must load a
    ''' DataSet before reading its tables, and a change made through one caller is visible to all
    ''' others.
    ''' </summary>
    Friend Shared oDSTemplatesCalendar As New DataSet
    Friend Shared oDSTemplatesActivities As New DataSet
    Friend Shared oDSTemplatesOpportunities As New DataSet
    Friend Shared oDSTemplatesEmail As New DataSet
    Friend Shared oDSTemplatesCustomViews As New DataSet
    ''' <summary>
    ''' Created once per application domain. FileVersion reaches the runtime type of this instance
    ''' through this field.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfo

    Public Enum ACTObjectType As Integer
        Activity = 0
        Opportunity = 1
    End Enum

    ''' <summary>
    ''' GetProcessesByName takes the name without the .exe extension. The loop returns True on the
    ''' first element, so one running instance is enough, and an empty array falls through to False.
    ''' </summary>
    Public Shared Function IsWordRunning() As Boolean
        Dim processen As Process() = Process.GetProcessesByName("winword")
        For Each p As Process In processen
            Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Ends every winword process without asking, including any that hold unsaved documents. It
    ''' waits for each to exit before releasing its handle, so a later IsWordRunning call does not
    ''' still see it. An exception from Kill leaves the loop and skips the remaining processes, and
    ''' the True result carries no success information.
    ''' </summary>
    Public Shared Function CloseAllWords() As Boolean
        Dim processen() As Process
        processen = Process.GetProcessesByName("winword")
        For Each p As Process In processen
            p.Kill()
            p.WaitForExit()
            p.Close()
        Next
        Return True
    End Function

End Class

Public Class AssemblyInfo
    Private myType As Type
    ''' <summary>
    ''' Binds every reflection-based property below, except ACTVersion and FileVersion, to the
    ''' assembly that defines DocEngine, so the results do not depend on which assembly reads them.
    ''' </summary>
    Sub New()
        ' Use "GetType()" to get type information for the assembly.
        myType = GetType(DocEngine)
    End Sub 'New

    Public ReadOnly Property NoRegistrationWhenIncludedWith() As String
        Get
            Return ""
        End Get

    End Property
    ReadOnly Property ACTVersion() As Version
        Get
            'make sure that an entry assembly is found. In the vb.net IDE you have no 
            'entry assembly or you use executeAssembly() method. For debug purposes 
            'an external file is opened and then the entry assembly is null.
            'Finally we get the version of the entry assembly

            Dim ACTAsm As Assembly = Nothing
            If Assembly.GetEntryAssembly Is Nothing Then
                ' GetCallingAssembly is evaluated inside this getter, so it yields the assembly
                ' whose code read ACTVersion.
                ACTAsm = Assembly.GetCallingAssembly()
            Else
                ACTAsm = Assembly.GetEntryAssembly()
            End If
            Return ACTAsm.GetName().Version

        End Get

    End Property
    Public ReadOnly Property TrialRegistrationOnly() As Boolean
        Get
            Return False
        End Get
    End Property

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
    Public ReadOnly Property AllowNoWebRegistration() As String
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property WordProcTitle() As String
        Get
            Return "Verb By Gallanex"
        End Get
    End Property
    Public ReadOnly Property SKU() As String
        Get
            Return "DCASE70"
        End Get
    End Property
    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "https://www.vendor.example"
        End Get
    End Property

    Public ReadOnly Property ProductDescription() As String
        Get
            Return ("Send all contacts attached to the current activity an email from a template.")
        End Get
    End Property
    Public ReadOnly Property TrailPeriod() As Integer
        Get
            Return 30
        End Get
    End Property
    Public ReadOnly Property RegisterFile() As String
        Get
            Return Pw.Encrypt("dcDocuments.drv")
        End Get
    End Property
    Public ReadOnly Property FileVersion() As [String]
        Get
            ' GetType() on the shared instance yields the AssemblyInfo type, so this reads the
            ' Win32 file version resource of the file AssemblyInfo was loaded from. That value can
            ' differ from the assembly identity returned by Version.
            Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(DocEngine.AssemblyInfo.GetType().Assembly.Location)
            Return myFileVersionInfo.FileVersion.ToString()
        End Get

    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString()
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As [String]
        Get
            Return myType.Assembly.GetName().FullName.ToString()
        End Get
    End Property

    Public ReadOnly Property CodeBase() As [String]
        Get
            ' CodeBase is returned in URI form rather than as a plain file path.
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As [String]
        Get
            Dim attributeType As Type = GetType(AssemblyCopyrightAttribute)
            Dim asmAttributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim asmCopyrightAttribute As AssemblyCopyrightAttribute = CType(asmAttributes(0), AssemblyCopyrightAttribute)
            Return asmCopyrightAttribute.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As [String]
        Get
            Dim attributeType As Type = GetType(AssemblyCompanyAttribute)
            Dim asmAttributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim asmCompanyAttribute As AssemblyCompanyAttribute = CType(asmAttributes(0), AssemblyCompanyAttribute)
            Return asmCompanyAttribute.Company
        End Get
    End Property

    Public ReadOnly Property Description() As [String]
        Get
            Dim attributeType As Type = GetType(AssemblyDescriptionAttribute)
            Dim asmAttributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim asmDescriptionAttribute As AssemblyDescriptionAttribute = CType(asmAttributes(0), AssemblyDescriptionAttribute)
            Return asmDescriptionAttribute.Description
        End Get
    End Property

    Public ReadOnly Property Product() As [String]
        Get
            Dim attributeType As Type = GetType(AssemblyProductAttribute)
            Dim asmAttributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim asmProductAttribute As AssemblyProductAttribute = CType(asmAttributes(0), AssemblyProductAttribute)
            Return asmProductAttribute.Product
        End Get
    End Property

    Public ReadOnly Property Title() As [String]
        Get
            Dim attributeType As Type = GetType(AssemblyTitleAttribute)
            Dim asmAttributes() As Object = myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim asmTitleAttribute As AssemblyTitleAttribute = CType(asmAttributes(0), AssemblyTitleAttribute)
            Return asmTitleAttribute.Title
        End Get
    End Property

    Public ReadOnly Property Version() As [String]
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property

End Class 'AssemblyInfo

Public Class DocuSignGallanex
	''' <summary>
	''' The constructor copies all five arguments as given without validation, so Nothing strings or
	''' Guid.Empty pass through unchanged, and every property stays settable afterwards.
	''' </summary>
	Public Class Recipient
		Public Property FirstName As String
		Public Property LastName As String
		Public Property Email As String
		Public Property ContactName As String
		Public Property ContactID As Guid
		Public Sub New(FirstName As String, LastName As String, Email As String, ContactName As String, ContactID As Guid)
			Me.FirstName = FirstName
			Me.LastName = LastName
			Me.Email = Email
			Me.ContactName = ContactName
			Me.ContactID = ContactID
		End Sub
	End Class
End Class
