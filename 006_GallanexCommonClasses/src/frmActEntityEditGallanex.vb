' Edits Act contacts, companies or opportunities in a modal form whose controls come from a
' designer layout file instead of fixed designer code. A constructor stores the host objects, puts
' a single new record or the passed list into EntityBindingSource, and then calls CustomInit.
' CustomInit loads preferences, sets up the spell checker, loads the layout through
' PopulateControls, and prepares the navigation bar and the icon. ShowEntityDialog moves the
' binding source to the requested record and shows the form modally; bound controls write edits
' back on validation, and SaveChanges updates the records before navigating, opening the designer
' or closing. A layout switch disposes every control and rebuilds it, so
' BindingsControlsCompleted, oDSMathFunctions and the two bar fields are state that carries across
' those rebuilds.
#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.Collections.Generic
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing
Imports Janus.Windows.GridEX
Imports Janus.Data
Imports Janus.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.ExceptionCustom
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker

Imports ACTLibrary = Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Components
Imports Gallanex.Common.GridEx
Imports Gallanex.UI.Designer
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.UI
#End Region
Partial Public Class frmActEntityEditGallanex
    Inherits FormDataEntryGallanex

    ''' <summary>
    ''' CustomInit reads the spelling dictionaries from &lt;StartupPath&gt;\Plugins\Gallanex
    ''' Computing\Dictionaries\.
    ''' </summary>
    Private DictionaryPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Dictionaries\"
    ''' <summary>
    ''' CustomInit configures this checker only outside design mode. BindControl and the spell
    ''' button reach it through ISpellChecker to take TextBoxGallanex controls off its ignore list.
    ''' </summary>
    Protected WithEvents SpellChecker1 As New SpellChecker    ' Gets or sets a control, that provides a spell check user interface in your application.
    ''' <summary>
    ''' Created in CustomInit with Me.components as its container, so the form's components dispose
    ''' it along with the form. Its Dictionaries collection is filled from DictionaryPath.
    ''' </summary>
    Protected WithEvents SharedDictionaryStorage1 As SharedDictionaryStorage    ' Represents a storage, which contains shared spelling dictionaries.
    Protected SpellOptions1 As New DevExpress.XtraSpellChecker.OptionsSpelling ' Lets you specify dictionary language and spell check mode for a SpellChecker component.

    ''' <summary>
    ''' EntityName returns this value only when HostTableName is none of the four tables it maps
    ''' itself.
    ''' </summary>
    Private _EntityName As String = String.Empty
    Friend _HostFramework As ActFramework
    Friend _HostApplication As Object
    ''' <summary>
    ''' Decides the layout file name, the entity key, the TableType pushed into list controls, and
    ''' whether BindControl can resolve field descriptors. Only TBL_CONTACT resolves descriptors.
    ''' </summary>
    Friend HostTableName As ACTData.ACTTableName 'Pass in type of table for form, Contact,Opportunity etc
    ''' <summary>
    ''' Created once in CustomInit. It stores the window position keys that ResetLocation reads and
    ''' the Closing handler writes, plus the MathFormula.Language setting.
    ''' </summary>
    Friend Preferences_Entity As Preferences_View
    ''' <summary>
    ''' Created once in CustomInit. It supplies the current layout file name, the formula background
    ''' colours, the math function dataset and the ConfirmCancel and QuickPrintLandscape settings.
    ''' </summary>
    Friend PreferencesNetwork As Preferences_Impact

    ''' <summary>
    ''' Which pair of list and single-record fields gets set depends on which constructor ran. A
    ''' single record is set only when a Nothing list asks for a new contact or company.
    ''' </summary>
    Private _contactList As ContactList
    Private _contact As Contact
    Private _companyList As CompanyList
    Private _company As Company
    Private _opportunityList As OpportunityList
    Private _opportunity As Opportunity

    'Lay out navbar user controls
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' Reassigning a WithEvents field moves its Handles clauses from the old control to the new
    ''' one. NavBarAdd and UpdateNavBar therefore store fresh lookups here after each layout
    ''' rebuild, and the button handlers keep working.
    ''' </summary>
    Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact

    'Bind to the current datasource
    Private WithEvents _EntityBindingSource As BindingSource
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Makes SetBinding run once per loaded layout. LayoutChanged sets it back to False before it
    ''' rebuilds the controls.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    ''' <summary>
    ''' Written only through the isDirty property, which also copies the value onto the navigation
    ''' bar.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Copied from the record's IsNew flag in ShowEntityDialog and exposed through GetIsNew.
    ''' </summary>
    Friend _isNew As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    Friend Shared _Activity As Activity
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' FieldCalculationType loads this dataset the first time it needs it. OpenDesigner reloads it
    ''' after the designer closes, and CalculateMathFunctions passes it to the math engine.
    ''' </summary>
    Private oDSMathFunctions As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Bitmap.GetHicon creates an unmanaged icon handle that is not freed automatically. CustomInit
    ''' clones the icon first and then releases the handle through this function.
    ''' </summary>
    <DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' ShowEntityDialog passes FormOpen just before showing the form. The Closing handler passes
    ''' FormClose after an OK close or after a successful save.
    ''' </summary>
    Public Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum

#Region "Properties"
#Region "Entities"


    'Impact Opportunities
    Friend Property OpportunityList() As OpportunityList
        Get

            ' While a single Opportunity is set, this property returns Nothing even if a list was
            ' also stored. The opportunity constructor sets only the list, so a form built from a
            ' list gets that list back.
            If Opportunity IsNot Nothing Then
                Return Nothing
            End If
            Return _opportunityList
        End Get
        Set(ByVal value As OpportunityList)
            _opportunityList = value
        End Set
    End Property

    Friend Property Opportunity() As Opportunity
        Get
            Return _opportunity
        End Get
        Set(ByVal value As Opportunity)
            _opportunity = value
        End Set
    End Property
    'Impact Contacts
    Friend Property ContactList() As ContactList
        Get

            ' When the form was built for a new contact, the list exists only after an OK close.
            ' Update runs first so the new contact is saved before it is wrapped in a one-item
            ' list. Every read with DialogResult OK calls Update again, and any other result
            ' returns Nothing.
            If Contact IsNot Nothing Then
                If DialogResult = Windows.Forms.DialogResult.OK Then
                    Contact.Update()
                    Return HostFramework.Contacts.GetContactAsContactList(Contact)
                Else
                    Return Nothing
                End If
            End If
            Return _contactList
        End Get
        Set(ByVal value As ContactList)
            _contactList = value
        End Set
    End Property
    Friend Property Contact() As Contact
        Get
            Return _contact
        End Get
        Set(ByVal value As Contact)
            _contact = value
        End Set
    End Property
    'Impact Company

    Friend Property CompanyList() As CompanyList
        Get

            ' Works like ContactList. A new company is updated and wrapped in a one-item list only
            ' when the form closed with OK; otherwise the property returns Nothing. Without a
            ' single Company, the stored list is returned.
            If Company IsNot Nothing Then
                If DialogResult = Windows.Forms.DialogResult.OK Then
                    Company.Update()
                    Return HostFramework.Companies.GetCompanyAsCompanyList(Company)
                Else
                    Return Nothing
                End If
            End If
            Return _companyList
        End Get
        Set(ByVal value As CompanyList)
            _companyList = value
        End Set
    End Property
    Friend Property Company() As Company
        Get
            Return _company
        End Get
        Set(ByVal value As Company)
            _company = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns "Contact" whatever table the form edits. Use EntityName for the key that depends on
    ''' the table.
    ''' </summary>
    Public Function GetEntityName() As String
        Return "Contact"
    End Function

    ''' <summary>
    ''' Valid only while the current item is a CustomSubEntityGallanex; any other item makes the
    ''' conversion throw.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        ' The DirectCast throws InvalidCastException for any current item that is not a
        ' CustomSubEntityGallanex, including the Contact, Company and Opportunity objects the
        ' constructors bind.
        Return CType(EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function
    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function


    Public Function GetHostFramework() As ActFramework
        Return HostFramework
    End Function
    ''' <summary>
    ''' HostApplication is typed Object, so the conversion to ActApplication happens at run time and
    ''' throws if the host is some other type.
    ''' </summary>
    Public Function GetHostApplication() As ActApplication
        Return HostApplication
    End Function
    Public Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = value
        End Set
    End Property
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property
    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function

    ''' <summary>
    ''' The cObject argument is ignored. The setter assumes usrPanelNavBar has been found; when it
    ''' is Nothing, the assignment to the bar throws.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            usrPanelNavBar.isDirty() = value
            'Values are not updated to database
        End Set
    End Property
    Public Property EntityName() As String
        Get
            'We use viewEntityName.
            'Ensures that duplicate layout names due to duplicate entity names from
            'different tables in database, Contact and Group use the same basic 
            'entity type Impact Contact. When using the UILayoutManager the layout
            'is registered by the underlying entity manager.
            ' 
            'To get, load and save the layout we need to keep these seperate
            '
            'NOTE: We do not want viewentity name visible to the public, only the underlying class
            Select Case HostTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    Return "CONTACT_NEW"
                Case ACTData.ACTTableName.TBL_COMPANY
                    Return "COMPANY_NEW"
                Case ACTData.ACTTableName.TBL_GROUP
                    Return "GROUP_NEW"
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Return "OPPORTUNITY_NEW"
                Case Else
                    Return _EntityName
            End Select

        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    ''' <summary>
    ''' Fixed to "Contact" for every table, like GetEntityName.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            Return "Contact"
        End Get
    End Property
    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property
    Private Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property
    ''' <summary>
    ''' Each read repeats the file checks and may copy a template, so several reads in one method,
    ''' such as in PopulateControls, can each touch the disk.
    ''' </summary>
    Private ReadOnly Property CurrentLayoutFilename() As String
        Get
            Dim sEntityName As String
            ' TBL_GROUP has no case here, although EntityName maps it. A group form throws in this
            ' getter, and callers end up in their catch blocks.
            Select Case HostTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    sEntityName = "Contact_New"
                Case ACTData.ACTTableName.TBL_COMPANY
                    sEntityName = "Company_New"
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    sEntityName = "Opportunity_New"
                Case Else
                    Throw New Exception(HostTableName.ToString() & " is not supported at this time in CurrentLayoutFilename")
            End Select
            ' The folder is the shared preference folder plus the entity name. For a contact, that
            ' gives PreferenceFolderShared & "Contact_New\" & the layout file name stored for
            ' Contact_New under "ListView".
            Dim sFileNameAndPath As String = PreferencesNetwork.PreferenceFolderShared & sEntityName & "\" & PreferencesNetwork.CurrentDetailsLayoutFileName(sEntityName, "ListView")
            Dim sTemplates As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\ActEntityTemplates\" & sEntityName & ".dly"

            'Copy template from templates folder to entity folder.
            If Not File.Exists(sFileNameAndPath) And File.Exists(sTemplates) Then
                If Not File.Exists(Computer.JustPath(sFileNameAndPath) & "\" & sEntityName & ".dly") Then
                    IO.File.Copy(sTemplates, Computer.JustPath(sFileNameAndPath) & "\" & sEntityName & ".dly")
                End If
                sFileNameAndPath = Computer.JustPath(sFileNameAndPath) & "\" & sEntityName & ".dly"
            End If

            'Create a blank layout
            If Not File.Exists(sFileNameAndPath) Then
                Dim frmNewLayout As DesignerShell
                frmNewLayout = New DesignerShell(sFileNameAndPath, Me.FindForm, HostTableName, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If

            'Set file name if it was copied or created.
            If File.Exists(sFileNameAndPath) Then
                'We have something to work with
                Return sFileNameAndPath
            Else
                ' PopulateControls treats an empty string as "no file name passed" and shows a
                ' warning instead of a layout.
                Return ""
            End If

        End Get
    End Property


#End Region

#Region "Methods"
    ''' <summary>
    ''' The hosts must be assigned before CustomInit, because it reads HostFramework and EntityName
    ''' right away. Unlike the contact and company constructors, a Nothing list creates no new
    ''' record, so the binding source is left without a data source.
    ''' </summary>
    Public Sub New(HostApplication As Object, ByVal HostFramework As ActFramework, HostTableName As ACTData.ACTTableName, newOpportunityList As OpportunityList)
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostTableName = HostTableName


        ' Add any initialization after the InitializeComponent() call.
        EntityBindingSource = New BindingSource
        If newOpportunityList Is Nothing Then
        Else
            OpportunityList = newOpportunityList 'Can only pass one opportunity
            EntityBindingSource.DataSource = OpportunityList
        End If
        'end of Opportunity
        CustomInit()
    End Sub
    Public Sub New(HostApplication As Object, ByVal HostFramework As ActFramework, HostTableName As ACTData.ACTTableName, newContactList As ContactList)
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostTableName = HostTableName

        ' Add any initialization after the InitializeComponent() call.
        EntityBindingSource = New BindingSource
        ' A new contact is bound as a single object, not as a list. SaveChanges depends on that
        ' and calls update once when the data source is a Contact, and ContactList depends on the
        ' Contact field being set.
        If newContactList Is Nothing Then
            'Create a new contact
            Contact = Me.HostFramework.Contacts.CreateContact
            EntityBindingSource.DataSource = Contact
        Else
            ' The caller's list becomes the binding data source, so the navigation buttons move
            ' through every contact in it.
            ContactList = newContactList 'Can only pass one contact
            EntityBindingSource.DataSource = ContactList
        End If
        CustomInit()
    End Sub
    Public Sub New(HostApplication As Object, ByVal HostFramework As ActFramework, HostTableName As ACTData.ACTTableName, newCompanyList As CompanyList)
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostTableName = HostTableName

        ' Add any initialization after the InitializeComponent() call.
        EntityBindingSource = New BindingSource
        ' A Nothing list creates a fresh company and binds it alone. Otherwise the passed list is
        ' bound, matching the contact constructor.
        If newCompanyList Is Nothing Then
            Company = Me.HostFramework.Companies.CreateCompany

            EntityBindingSource.DataSource = Company
        Else
            CompanyList = newCompanyList

            EntityBindingSource.DataSource = CompanyList


        End If
        CustomInit()
    End Sub
    ''' <summary>
    ''' The order of steps matters. Preferences must exist before PopulateControls, because
    ''' CurrentLayoutFilename and FieldCalculationType read PreferencesNetwork. The layout must be
    ''' loaded before NavBarAdd and UpdateNavBar search the new controls for the bars.
    ''' </summary>
    Private Sub CustomInit()
        'Load Impact preferences
        'NOTE: This shows the future plans to have our own preference file.
        Try
            'Not an entity so to create it in our Gallanex Computing folder structure
            'we use this structure ..\\Plugins\\Gallanex Computing\\Gallanex.UI.ToolKit\
            Dim sPath As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"

            ' The shared preferences live in the Act workgroup supplemental-files folder, so every
            ' user of the database sees the same layouts and formulas.
            Dim sPathSharedPreferences As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
            'Preferences_Impact preference coordinates all other preference objects.
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(sPath, sPathSharedPreferences, HostFramework.CurrentDatabase())
            End If

            If Preferences_Entity Is Nothing Then
                ' Entity preferences are keyed by EntityName, so a contact form and a company form
                ' keep separate window positions.
                Preferences_Entity = New Preferences_View(sPath, sPathSharedPreferences, HostFramework.CurrentDatabase(), EntityName, PreferencesNetwork.SharedPreferences, "")
            End If

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace. A preference failure therefore aborts
            ' construction instead of being logged and skipped.
            Throw
        End Try
        'SpellChecker
        Try
            'Setup the spell checker
            If Not DesignMode Then
                SharedDictionaryStorage1 = New SharedDictionaryStorage(Me.components)
                Dim dic As DictionaryCollection = SharedDictionaryStorage1.Dictionaries
                ' The default dictionary is filled first, and then every dictionary found in
                ' DictionaryPath is added to the shared storage the checker reads.
                Spelling.PopulateDefaultDictionary(DictionaryPath)
                Spelling.PopulateDictionaries(DictionaryPath, dic)


                ' Checks as the user types, follows the current UI culture, and uses the
                ' Word-style spelling dialog.
                SpellChecker1.Culture = CultureInfo.CurrentCulture
                SpellChecker1.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
                SpellChecker1.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType

                ' This maps TextBoxGallanex onto DevExpress's text-box controller and finder
                ' classes so the spell checker can handle it.
                DevExpress.XtraSpellChecker.Native.SpellCheckTextControllersManager.Default.RegisterClass(GetType(TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.SimpleTextBoxTextController))
                DevExpress.XtraSpellChecker.Native.SpellCheckTextBoxBaseFinderManager.Default.RegisterClass(GetType(TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.TextBoxFinder))

            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Load.SpellCheker")
        End Try

        ' Layout is suspended while PopulateControls adds the layout's controls and the bars are
        ' set up, so the form lays itself out once instead of after every addition.
        Me.SuspendLayout()

        PopulateControls()
        NavBarAdd()
        UpdateNavBar()

        ' PopulateControls sets FixedSingle when a layout loads, so this assignment leaves the
        ' final border Sizable.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

        Me.ResumeLayout()
        Try
            ' For example, a contact's icon file is <workgroup>\Gallanex\Toolkit\CONTACT_NEW.jpg.
            ' When the file is missing, the default icon is kept.
            Dim ShortcutIcon As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & ".jpg"
            If System.IO.File.Exists(ShortcutIcon) Then
                Dim bm As Bitmap = Nothing
                ' Icon.FromHandle does not own the handle. The icon is cloned so the form keeps
                ' its own copy, and then DestroyIcon frees the handle from GetHicon. The bitmap is
                ' disposed and the stream is closed by Using.
                Using fs As New FileStream(ShortcutIcon, FileMode.Open)
                    bm = DirectCast(Image.FromStream(fs), Bitmap)
                    Dim hIcon As IntPtr = bm.GetHicon()
                    Me.Icon = DirectCast(Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
                    If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
                    bm.Dispose()
                End Using

            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Icon.FromHandle")
        End Try

    End Sub

    ''' <summary>
    ''' Loads and populates the data controls with the entity data.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateControls(ss As String)
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Every error, including the exception CurrentLayoutFilename throws for an unsupported table,
    ''' is logged here and not raised. The form then opens with whatever controls it already had.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            'Check to see if the file exists.
            If File.Exists(CurrentLayoutFilename) Then

                'Load the layout.
                Dim layout As New FormLayoutSync(Me, CurrentLayoutFilename, True)
                ' Creating the FormLayoutSync object is what adds the layout's controls to the
                ' form. The reference is not needed afterwards.
                layout = Nothing
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                Me.AutoScroll = True
                Me.ControlBox = False
                ' Binding and the bar refresh happen only after the layout controls exist, because
                ' both walk Me.Controls.
                If Not EntityBindingSource Is Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If

            Else

                'If file is missing then let the user know.
                If CurrentLayoutFilename = String.Empty Then
                    'No name of file was passed.
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & _
                                    ControlChars.Cr & ControlChars.Cr & _
                                    "Could not load the custom layout.", _
                                    "Impact Suite", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    'Give file name if possible.
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & CurrentLayoutFilename & _
                                    ControlChars.Cr & ControlChars.Cr & _
                                    "Could not load the custom layout.", _
                                    "Impact Suite", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If

            ' The caption reads "Contact" for every table, including company and opportunity
            ' forms.
            Me.Text = "Contact"
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    ''' <summary>
    ''' The position is set twice: first by key lookup, then by a linear scan that matches IDs
    ''' late-bound on the data source. For example, with three opportunities and the target at index
    ''' 2, IndexOfKey gives 2 and the loop confirms i = 2 and exits. Once ShowDialog returns
    ''' normally, control reaches the final Return, so the function yields Cancel; the form's
    ''' DialogResult property still holds how it closed.
    ''' </summary>
    Public Function ShowEntityDialog(currentOpportunity As Opportunity) As DialogResult
        Try
            If currentOpportunity IsNot Nothing Then
                Me._isNew = currentOpportunity.IsNew
                'Now that it is saved grab the index and use it.

                EntityBindingSource.Position = OpportunityList.IndexOfKey(currentOpportunity.ID)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()

                For i As Integer = 0 To EntityBindingSource.DataSource.Count - 1
                    If currentOpportunity.ID = EntityBindingSource.DataSource(i).ID Then
                        Try
                            EntityBindingSource.Position = i
                            UpdateNavBar()
                        Catch ex As Exception
                            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource.Position")
                            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                        Exit For 'This is what we want!
                    End If
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            ' Form-open math runs before the form is shown, so result fields display computed
            ' values at once. CType to Form fails when HostApplication is not a Form, and that
            ' failure lands in the generic catch.
            CalculateMathFunctions(MathMode.FormOpen)
            If HostApplication IsNot Nothing Then
                ShowDialog(CType(HostApplication, Form))
            Else
                ShowDialog()
            End If

        Catch ex As System.FormatException
            Dim fcx As System.FormatException = DirectCast(ex, FormatException)
            If (MessageBox.Show(fcx.Message & ControlChars.Cr & ControlChars.Cr & "You can make changes in the designer to correct this issue." & ControlChars.Cr & ControlChars.Cr & _
                                "Load the form without data?", _
                                "Impact Suite", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Error, _
                                MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes) Then
                Dim cControl As System.Windows.Forms.Control
                For Each cControl In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    ShowDialog()
                Catch exAniother As System.Exception
                    LogError.Write(exAniother, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            Else
                'Developer is not going to fix missing controls
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & ControlChars.Cr & ControlChars.Cr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Windows.Forms.DialogResult.Cancel
        Catch ex As System.Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Same flow as the opportunity overload, but it looks up the key in ContactList. For a form
    ''' built for a new contact, that property returns Nothing before an OK close, so the position
    ''' step ends in the logged catch and the form still opens.
    ''' </summary>
    Public Function ShowEntityDialog(currentContact As Contact) As DialogResult
        Try
            If currentContact IsNot Nothing Then
                Me._isNew = currentContact.IsNew
                'Now that it is saved grab the index and use it.
                EntityBindingSource.Position = ContactList.IndexOfKey(currentContact.ID)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()

                For i As Integer = 0 To EntityBindingSource.DataSource.Count - 1
                    If currentContact.ID = EntityBindingSource.DataSource(i).ID Then
                        Try
                            EntityBindingSource.Position = i
                            UpdateNavBar()
                        Catch ex As Exception
                            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource.Position")
                            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                        Exit For 'This is what we want!
                    End If
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            CalculateMathFunctions(MathMode.FormOpen)
            If HostApplication IsNot Nothing Then
                ShowDialog(CType(HostApplication, Form))
            Else
                ShowDialog()
            End If

        Catch ex As System.FormatException
            Dim fcx As System.FormatException = DirectCast(ex, FormatException)
            If (MessageBox.Show(fcx.Message & ControlChars.Cr & ControlChars.Cr & "You can make changes in the designer to correct this issue." & ControlChars.Cr & ControlChars.Cr & _
                                "Load the form without data?", _
                                "Impact Suite", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Error, _
                                MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes) Then
                Dim cControl As System.Windows.Forms.Control
                For Each cControl In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    ShowDialog()
                Catch exAniother As System.Exception
                    LogError.Write(exAniother, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            Else
                'Developer is not going to fix missing controls
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & ControlChars.Cr & ControlChars.Cr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Windows.Forms.DialogResult.Cancel
        Catch ex As System.Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function
    ''' <summary>
    ''' Same flow as the contact overload, using CompanyList to find the record's position.
    ''' </summary>
    Public Function ShowEntityDialog(currentCompany As Company) As DialogResult
        Try
            If currentCompany IsNot Nothing Then
                Me._isNew = currentCompany.IsNew
                'Now that it is saved grab the index and use it.

                EntityBindingSource.Position = CompanyList.IndexOfKey(currentCompany.ID)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()

                For i As Integer = 0 To EntityBindingSource.DataSource.Count - 1
                    If currentCompany.ID = EntityBindingSource.DataSource(i).ID Then
                        Try
                            EntityBindingSource.Position = i
                            UpdateNavBar()
                        Catch ex As Exception
                            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource.Position")
                            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                        Exit For 'This is what we want!
                    End If
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            CalculateMathFunctions(MathMode.FormOpen)
            If HostApplication IsNot Nothing Then
                ShowDialog(CType(HostApplication, Form))
            Else
                ShowDialog()
            End If

        Catch ex As System.FormatException
            Dim fcx As System.FormatException = DirectCast(ex, FormatException)
            If (MessageBox.Show(fcx.Message & ControlChars.Cr & ControlChars.Cr & "You can make changes in the designer to correct this issue." & ControlChars.Cr & ControlChars.Cr & _
                                "Load the form without data?", _
                                "Impact Suite", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Error, _
                                MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes) Then
                Dim cControl As System.Windows.Forms.Control
                For Each cControl In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    ShowDialog()
                Catch exAniother As System.Exception
                    LogError.Write(exAniother, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            Else
                'Developer is not going to fix missing controls
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & ControlChars.Cr & ControlChars.Cr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Windows.Forms.DialogResult.Cancel
        Catch ex As System.Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function

    ''' <summary>
    ''' The key joins the form name, EntityName and the layout file name without extension, so each
    ''' layout remembers its own window position. Any parse or preference failure is swallowed, and
    ''' the form keeps its default placement.
    ''' </summary>
    Private Sub ResetLocation()
        Try
            ' On a mobile device the form covers the host window instead of using a saved
            ' position.
            If Computer.isMobile Then
                Me.DesktopBounds = CType(Me.HostApplication, Form).DesktopBounds
                Me.Location = CType(Me.HostApplication, Form).Location
            Else
                ' The designer names the form frmContactEditGallanex, so a contact key starts with
                ' frmContactEditGallanex_CONTACT_NEW_ and ends with the layout name part. Renaming
                ' the form or changing the entity keys loses the saved positions.
                Dim sKey As String = Me.Name & "_" & EntityName & "_" & Computer.JustFileNameNoExt(CurrentLayoutFilename)

                ' Nothing is restored until a position has been saved once, which the Closing
                ' handler does on every close.
                If Preferences_Entity.GetValue(sKey & ".X") <> String.Empty Then

                    If Preferences_Entity.GetValue(sKey & ".Maximized") = "TRUE" Then
                        WindowState = System.Windows.Forms.FormWindowState.Maximized

                    Else
                        ' Both coordinates must be positive. And evaluates both CInt calls, so a
                        ' missing Y throws and falls into the empty catch.
                        If CInt(Preferences_Entity.GetValue(sKey & ".X")) > 0 And CInt(Preferences_Entity.GetValue(sKey & ".Y")) > 0 Then
                            Dim rGridLocation As Rectangle
                            Dim iGridLocation As Point

                            rGridLocation = Me.DesktopBounds
                            iGridLocation = Me.Location

                            ' The Closing handler stores the height minus 24 when a designer
                            ' toolbar exists, and 24 is added back here. For example, a saved 600
                            ' restores as 624.
                            Dim iHeight As Integer = CInt(Preferences_Entity.GetValue(sKey & ".Height"))
                            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                                iHeight += 24
                            End If
                            Me.DesktopBounds = New Rectangle(CInt(Preferences_Entity.GetValue(sKey & ".X")), CInt(Preferences_Entity.GetValue(sKey & ".Y")), _
                                                      CInt(Preferences_Entity.GetValue(sKey & ".Width")), iHeight)
                            Me.Location = New Point(CInt(Preferences_Entity.GetValue(sKey & ".X")), CInt(Preferences_Entity.GetValue(sKey & ".Y")))
                            ' If the restored rectangle is not fully inside one screen's working
                            ' area, the form goes back to the bounds it had before restoring.
                            If IsOnScreen(Me) = False Then
                                Me.DesktopBounds = rGridLocation
                                Me.Location = iGridLocation
                            End If
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Position is restored on Load, after CustomInit has loaded the layout, so
    ''' CurrentLayoutFilename gives the same key the Closing handler wrote.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ResetLocation()
    End Sub
    ''' <summary>
    ''' Rectangle.Contains needs the whole form inside a single screen's working area. A form that
    ''' straddles two monitors or hangs partly off screen returns False.
    ''' </summary>
    Function IsOnScreen(ByVal form As Form) As Boolean
        ' Determine if the form is on any screen.
        For Each Screen As System.Windows.Forms.Screen In System.Windows.Forms.Screen.AllScreens
            ' Get the form rectangle.
            Dim formRectangle As New Rectangle _
               (form.Left, form.Top, _
               form.Width, form.Height)

            ' Test if the screen contains the form or any
            ' part of form rectangle.
            If Screen.WorkingArea.Contains(formRectangle) Then
                ' The form is on screen so return True.
                Return True
            End If

        Next Screen

        ' The form is not on any screen so return False.
        Return False
    End Function
    ''' <summary>
    ''' Abort comes from the FormClosing handler when the user declines to cancel, and it keeps the
    ''' form open. Cancel closes without saving. OK closes and runs the closing math. Any other
    ''' result asks SaveChanges and stays open when the save fails.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'This is processed before FormClosing below.

        Try
            If DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Return
            ElseIf DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
                Return
            ElseIf DialogResult = Windows.Forms.DialogResult.OK Then
                'Save math does not cancel unless exception!
                e.Cancel = False
                'This may corrupt Current index.or current entity
                CalculateMathFunctions(MathMode.FormClose)
            Else
                If SaveChanges() Then
                    e.Cancel = False
                    CalculateMathFunctions(MathMode.FormClose)
                Else
                    'If SaveChanges WILL make sure this Cancel property is set to True.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try


        ' The window position is written even when the close was cancelled above, using the same
        ' key that ResetLocation reads. Errors are swallowed so a preference failure never blocks
        ' closing.
        Try
            Dim sKey As String = Me.Name & "_" & EntityName & "_" & Computer.JustFileNameNoExt(CurrentLayoutFilename)
            Preferences_Entity.SetValue(sKey & ".X", Location.X)
            Preferences_Entity.SetValue(sKey & ".Y", Location.Y)
            'NOTE: Form must have a control named "usrDesignerToolbar" on it else it is assumed standard toolbkit form being shown.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(sKey & ".Width", Size.Width)
                Preferences_Entity.SetValue(sKey & ".Height", Size.Height)
            Else
                Preferences_Entity.SetValue(sKey & ".Width", Size.Width)
                ' With a designer toolbar, 24 is subtracted from the height, and ResetLocation
                ' adds it back on restore.
                Preferences_Entity.SetValue(sKey & ".Height", Size.Height - 24)
            End If

            ' IIf returns Object. The stored text is "TRUE" or "FALSE", which matches the "TRUE"
            ' test in ResetLocation.
            Preferences_Entity.SetValue(sKey & ".Maximized", IIf(WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Also handles Closing, but acts only when DialogResult is Cancel. It may turn the close into
    ''' Abort, which the other Closing handler also treats as a cancelled close.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'This is a work around to tell the world I don't give a crap who wants to save the 
        'record I came to a decison to do something else..... 

        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim d As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
            ' ConfirmCancel is written as "FALSE" on first use, so the question is asked only
            ' after someone sets it to "TRUE".
            If Me.PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then
                Me.PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            End If
            'Note: Default to false only.
            If Me.PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                d = MessageBox.Show("Are you sure you want to cancel changes?", _
                                    "Impact Suite", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2)
            End If

            ' d starts as Yes, so with confirmation off, a Cancel result always closes the form.
            If d = Windows.Forms.DialogResult.Yes Then
                'Yes the user wants to cancel.
                e.Cancel = False
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

            Else
                'No the user does not want to cancel changes. Make them save record or make a selection.
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End If
    End Sub
    ''' <summary>
    ''' Only the top-level controls are walked here; UnBindControl recurses into their children.
    ''' LayoutChanged calls this before disposing the controls.
    ''' </summary>
    Public Sub UnBindControls()
        Try

            'Unhiding the form and showing by passing validation failure......

            Dim cControl As System.Windows.Forms.Control
            For Each cControl In Me.Controls
                UnBindControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub
    ''' <summary>
    ''' Runs in two passes. The first pass injects hosts and data bindings into every control. The
    ''' second pass hands each control the list table type and the shared binding source.
    ''' </summary>
    Public Sub SetBinding()

        Try
            If BindingsControlsCompleted = True Then
                Exit Sub
            End If
            BindingsControlsCompleted = True

            Dim cControl As System.Windows.Forms.Control
            'Next bind all controls
            For Each cControl In Me.Controls.Cast(Of Control).ToArray()
                BindControl(cControl)
            Next
            For Each cControl In Me.Controls
                SetValues(cControl)
            Next

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Properties are found by name through TypeDescriptor, so any custom control that exposes
    ''' TableType or EntityBindingSource gets the value, with no shared interface needed. The method
    ''' recurses into child controls.
    ''' </summary>
    Private Sub SetValues(cControl As System.Windows.Forms.Control)
        Dim sACTTable As String
        Try
            'You can pass either a Custom Table name or a BasicEntity table name.
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("TableType") IsNot Nothing Then
                ' Each entity table is mapped to its list table. Opportunities get LST_CONTACT,
                ' because their related records live in list tables bound to the contact table.
                If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                    System.ComponentModel.TypeDescriptor.GetProperties(cControl)("TableType").SetValue(cControl, (ACTData.ACTTableName.LST_CONTACT))
                ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                    System.ComponentModel.TypeDescriptor.GetProperties(cControl)("TableType").SetValue(cControl, (ACTData.ACTTableName.LST_COMPANY))
                ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                    System.ComponentModel.TypeDescriptor.GetProperties(cControl)("TableType").SetValue(cControl, (ACTData.ACTTableName.LST_GROUP))
                    'TBL_OPPORTUNITY.
                ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                    'Opportunities have no Parent entity, rather they have lists of oportunity partners
                    'contacts, orgs etc that are stored in a list table but bound to the following ACT tables TBL_COMPANY, TBL_CONTACT, TBL_GROUP
                    'We use the LST tables to bind to the parent table.
                    System.ComponentModel.TypeDescriptor.GetProperties(cControl)("TableType").SetValue(cControl, (ACTData.ACTTableName.LST_CONTACT))
                Else
                    'OK so lets not freak out. It must not be a list table. Check to see if it is not perhaps a custom table.
                    sACTTable = ""
                End If


            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, (EntityBindingSource))
            End If
            'HostTableName
            If cControl.HasChildren Then
                Dim ControlSub As System.Windows.Forms.Control
                For Each ControlSub In cControl.Controls
                    SetValues(ControlSub)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadValues")

        End Try
    End Sub
    ''' <summary>
    ''' Writes a value into the first control whose ACTField equals the contact field's Alias or
    ''' DisplayName, searching direct children first and then nested containers depth-first. Returns
    ''' True when a control was written and False when none matched or a conversion failed; failures
    ''' are logged.
    ''' </summary>
    Friend Function SetValue(ctrContainer As Control, ACTDataMemberField As String, value As Object) As Boolean
        Dim iCtrlContainer As Control
        Dim iCtrlSub As Control
        Dim SearchFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            SearchFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ACTDataMemberField, HostFramework)
            'search through any controls directly bound to the frames datasource first.
            For Each iCtrlContainer In ctrContainer.Controls
                If TypeDescriptor.GetProperties(iCtrlContainer)("ACTField") IsNot Nothing AndAlso _
                    ((SearchFieldDescriptor.Alias = TypeDescriptor.GetProperties(iCtrlContainer)("ACTField").GetValue(iCtrlContainer)) Or _
                    (SearchFieldDescriptor.DisplayName = TypeDescriptor.GetProperties(iCtrlContainer)("ACTField").GetValue(iCtrlContainer))) Then
                    Dim sACTBindable As String = ""
                    Dim sPropertyName As String = "value"
                    If TypeDescriptor.GetProperties(iCtrlContainer)("ACTPropertyName") IsNot Nothing Then
                        sPropertyName = TypeDescriptor.GetProperties(iCtrlContainer)("ACTPropertyName").GetValue(iCtrlContainer)
                    End If
                    Select Case sPropertyName.ToUpper
                        Case "DATEVALUE"        'Added 9-16-09. Some controls like KeyCombo has a currentvalue property that I don't understand.
                            ' The DirectCast to Object makes these member accesses late-bound, so
                            ' a control without the named property throws at run time and ends up
                            ' in the catch.
                            DirectCast(iCtrlContainer, Object).datevalue = Convert.ToDateTime(value)
                        Case "VALUE"        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                            DirectCast(iCtrlContainer, Object).value = Convert.ToDouble(value)
                        Case "SelectionStart".ToUpper        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                            DirectCast(iCtrlContainer, Object).SelectionStart = value
                        Case "ValueInteger".ToUpper        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                            DirectCast(iCtrlContainer, Object).ValueInteger = Convert.ToInt32(value)
                        Case "ACTImage".ToUpper        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                            DirectCast(iCtrlContainer, Object).Image = value
                        Case Else           'Original Code
                            ' Any other property name falls back to setting the control's Text to
                            ' the value.
                            DirectCast(iCtrlContainer, System.Windows.Forms.Control).Text = value
                    End Select

                    Return True
                End If
                'end fail
                If iCtrlContainer.HasChildren Then
                    Dim iCtrlSubCopy As System.Windows.Forms.Control = Nothing 'Control bound to the contact backbone
                    ' The nested search resolves the field descriptor again and returns the first
                    ' match in the subtree, checking DisplayName before Alias.
                    iCtrlSubCopy = FindControlsByACTDField(iCtrlContainer, ACTDataMemberField)
                    If iCtrlSubCopy IsNot Nothing Then

                        Dim sACTBindable As String = ""
                        Dim sPropertyName As String = "value"
                        If TypeDescriptor.GetProperties(iCtrlSubCopy)("ACTPropertyName") IsNot Nothing Then
                            sPropertyName = TypeDescriptor.GetProperties(iCtrlSubCopy)("ACTPropertyName").GetValue(iCtrlSubCopy)
                        End If
                        Select Case sPropertyName.ToUpper
                            Case "DATEVALUE"        'Added 9-16-09. Some controls like KeyCombo has a currentvalue property that I don't understand.
                                DirectCast(iCtrlSubCopy, Object).datevalue = Convert.ToDateTime(value)
                            Case "VALUE"        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                                DirectCast(iCtrlSubCopy, Object).value = Convert.ToDouble(value)
                            Case "SelectionStart".ToUpper        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                                DirectCast(iCtrlSubCopy, Object).SelectionStart = value
                            Case "ValueInteger".ToUpper        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                                DirectCast(iCtrlSubCopy, Object).ValueInteger = Convert.ToInt32(value)
                            Case "ACTImage".ToUpper        'Added 9-16-09. Some controls like KeyCombo have a currentvalue property that I don't understand.
                                DirectCast(iCtrlSubCopy, Object).Image = value
                            Case Else           'Original Code
                                DirectCast(iCtrlSubCopy, System.Windows.Forms.Control).Text = value
                        End Select

                        Return True
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Depth-first search that returns the first control whose ACTField equals the field's
    ''' DisplayName or Alias, or Nothing. The descriptor is looked up through the contact fields,
    ''' whatever HostTableName is.
    ''' </summary>
    Private Function FindControlsByACTDField(ctrContainer As Control, ACTDataMemberField As String) As Control
        Dim iCtrlContainer As Control
        Dim iCtrlSub As Control
        Dim SearchFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            SearchFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ACTDataMemberField, HostFramework)
            'search through any controls directly bound to the frames datasource first.
            For Each iCtrlContainer In ctrContainer.Controls
                If TypeDescriptor.GetProperties(iCtrlContainer)("ACTField") IsNot Nothing AndAlso _
                    ((SearchFieldDescriptor.DisplayName = TypeDescriptor.GetProperties(iCtrlContainer)("ACTField").GetValue(iCtrlContainer)) Or _
                    (SearchFieldDescriptor.Alias = TypeDescriptor.GetProperties(iCtrlContainer)("ACTField").GetValue(iCtrlContainer))) Then
                    Return iCtrlContainer
                End If
                'end fail
                If iCtrlContainer.HasChildren Then
                    Dim iCtrlSubCopy As System.Windows.Forms.Control = Nothing 'Control bound to the contact backbone
                    iCtrlSubCopy = FindControlsByACTDField(iCtrlContainer, ACTDataMemberField)
                    If iCtrlSubCopy IsNot Nothing Then
                        Return iCtrlSubCopy
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks the control tree and reads each ACTField value. Exceptions are shown to the user
    ''' instead of being logged.
    ''' </summary>
    Private Sub SaveValues(cControl As System.Windows.Forms.Control)
        Dim sFieldname As String
        Try
            'Get Field Name
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                sFieldname = String.Empty
                sFieldname = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
            End If

            If cControl.HasChildren Then
                Dim ControlSub As System.Windows.Forms.Control
                For Each ControlSub In cControl.Controls
                    SaveValues(ControlSub)
                Next
            End If
        Catch ex As System.Exception
            ' The table name token is removed from the message before it is displayed.
            MessageBox.Show(ex.Message.Replace("TBL_PRODUCTSERVICE", ""), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Error text is cleared, the hosts and the entity key are injected, math
    ''' handlers and colours are attached, and only then is a data binding added. The method
    ''' recurses into children, and a MutableEntityMetaDataArgumentException from an unknown field
    ''' name is handled separately from other errors.
    ''' </summary>
    Private Sub BindControl(cControl As System.Windows.Forms.Control)
        Dim sACTField As String
        Try
            'Set error control
            errorProvider1.SetError(cControl, "")

            'Set the framework 
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If

            'Set the parent application 
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If

            'Set the entity name
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If

            'Get Field Name
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                sACTField = String.Empty
                sACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If sACTField <> String.Empty Then

                    ' Text boxes are taken off the checker's ignore list so that as-you-type
                    ' checking covers them.
                    If TypeOf cControl Is TextBoxGallanex Then
                        Try
                            Dim oSpell As DevExpress.XtraSpellChecker.ISpellChecker = SpellChecker1
                            oSpell.UnregisterIgnoreList(cControl)
                        Catch ex As Exception
                        End Try
                    End If
                    ' Field roles: 1 is a formula input and 0 is a formula result. Both
                    ' recalculate on Validated, and their background is tinted only if it is still
                    ' plain white, so colours set in the designer are kept. Other codes, including
                    ' -1, -8 and -9, leave the control as it is.
                    Select Case FieldCalculationType(sACTField)
                        Case 1
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                            'No setting.
                    End Select

                    ' Assigning False to a String stores "False". The later If tests convert the
                    ' text back to Boolean, so an ACTBindable property that holds something other
                    ' than True or False throws and ends up in the catch.
                    Dim sACTBindable As String = False
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                        sACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
                    End If
                    Dim sPropertyName As String = "Text"
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                        sPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
                    End If
                    ' The creator, editor and manager user-name fields are never bound for
                    ' editing.
                    If sACTField.ToUpper = "CREATEUSERNAME" Or sACTField.ToUpper = "EDITUSERNAME" Or sACTField.ToUpper = "MANAGERUSERNAME" Then
                        sACTBindable = False
                    End If
                    Dim blnIsformField As Boolean = False
                    Dim blIsFieldReadonly As Boolean = False
                    Dim sBindingMember As String = String.Empty
                    ' Descriptors are resolved only for contacts. On company, group or opportunity
                    ' forms blnIsformField stays False, so no binding is added and bindable
                    ' controls are only enabled.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            'Find any custom table fields here via the custom table interface 
                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim fd As Act.Framework.Contacts.ContactFieldDescriptor
                            fd = Contacts.GetContactFieldDescriptorByAlias(HostFramework, sACTField)
                            If fd IsNot Nothing Then
                                blnIsformField = True
                                blIsFieldReadonly = fd.IsReadOnly
                                ' The binding uses the descriptor's Name, not the alias typed into
                                ' ACTField. For example, a control whose ACTField holds a field
                                ' alias binds to that field's internal name.
                                sBindingMember = fd.Name
                            End If
                    End Select

                    If blnIsformField Then
                        If blIsFieldReadonly Then
                            DirectCast(cControl, Object).Enabled = False
                        End If
                    Else
                        If sACTBindable Then
                            DirectCast(cControl, Object).Enabled = True
                        End If
                    End If

                    'Binding code
                    If sACTBindable And sPropertyName <> String.Empty And blnIsformField Then
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New Binding(sPropertyName, EntityBindingSource, sBindingMember, True, DataSourceUpdateMode.OnValidation))
                        End If
                    Else
                        'No call to databinding Garbage collector will dispose the of the control
                    End If


                End If
            End If


            If cControl.HasChildren Then
                Dim ControlSub As System.Windows.Forms.Control
                ' Children are iterated through a snapshot array, for the same reason as the
                ' top-level pass in SetBinding.
                For Each ControlSub In cControl.Controls.Cast(Of Control).ToArray()
                    BindControl(ControlSub)
                Next
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            'Invalid Field name
            DirectCast(cControl, Object).ReadOnly = False

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Reverses BindControl before LayoutChanged disposes the controls. Injected references are
    ''' cleared, math handlers are removed, controls whose field resolves to a contact descriptor
    ''' are hidden, and every data binding is cleared.
    ''' </summary>
    Private Sub UnBindControl(cControl As System.Windows.Forms.Control)

        Dim sControlName As String
        Try

            'Set the framework 
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, (Nothing))
            End If

            'Set the parent application 
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, (Nothing))
            End If

            'Set the parent entity Manager (not used)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, (Nothing))
            End If
            'Set the parent entity item  (not used)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, (Nothing))
            End If
            'Set the Entity BindingSource
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, (Nothing))
            End If
            'Set the Entity Name FUTURE
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, (Nothing))
            End If
            'Set the Entity Name 
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, (Nothing))
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, (Nothing))
            End If

            'Get Field Name
            Dim sACTField As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                sACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If sACTField <> String.Empty Then

                    ' RemoveHandler with a delegate that was never added does nothing, so this is
                    ' harmless for controls that BindControl skipped. The background tint is
                    ' applied the same way BindControl applies it.
                    Select Case FieldCalculationType(sACTField)
                        Case 1
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                            'No setting.
                    End Select
                End If
            End If

            Dim sACTBindable As String = False
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                sACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If
            Dim sPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                sPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If

            ' sACTField starts as an empty string, so this block is skipped only when the ACTField
            ' property itself returns Nothing.
            If sACTField IsNot Nothing Then
                If sACTField.ToString.ToUpper = "CREATEUSERNAME" Or sACTField.ToString.ToUpper = "EDITUSERNAME" Or sACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    sACTBindable = False
                End If
            End If


            'Does a lookup for a contact schema item name that matches up to an Impact control resource. Disables control if so.
            If sACTField IsNot Nothing Then
                Dim fd As Act.Framework.Contacts.ContactFieldDescriptor
                fd = Contacts.GetContactFieldDescriptorByANY(sACTField, HostFramework)
                If fd IsNot Nothing Then
                    ' Controls mapped to a real contact field are hidden as they are unbound,
                    ' which keeps stale values from showing during the rebuild.
                    cControl.Visible = False
                    If fd.IsReadOnly Then
                        DirectCast(cControl, Object).Enabled = False
                    End If
                Else
                    'Disable controls here
                    If sACTField <> String.Empty Then
                        If sACTBindable Then
                            DirectCast(cControl, Object).Enabled = False
                        End If
                    End If
                End If
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If


            If cControl.HasChildren Then
                Dim ControlSub As System.Windows.Forms.Control
                For Each ControlSub In cControl.Controls
                    UnBindControl(ControlSub)
                Next
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            'Invalid Field name
            DirectCast(cControl, Object).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")

        End Try
    End Sub
    ''' <summary>
    ''' Every formula row is scanned, and a later row can overwrite the result of an earlier one.
    ''' Matching is a case-insensitive substring test, so the alias PRICE also matches
    ''' ".PRICEBREAK". When no contact descriptor resolves, or anything throws, the result is -1.
    ''' </summary>
    Private Function FieldCalculationType(sFieldName As String) As Integer
        '-1 = no math; 1 = math executed on this field change; 0= math result executed and field displays the result of another execute. 
        Try
            Dim MathFunctionRow As DataRow
            ' The dataset is loaded once and reused for every field and by CalculateMathFunctions.
            ' OpenDesigner reloads it after formulas change.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
                'Else Just have faith the dataset exists and is housed in the other formulas.
            End If
            Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            FieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)
            If FieldDescriptor IsNot Nothing Then
                Dim iResult As Integer = -1
                For Each MathFunctionRow In oDSMathFunctions.Tables(0).Rows
                    'Fields within a entity can have the same fieldname as a propery name of a contact. 
                    If MathFunctionRow("Active") = True And MathFunctionRow("ActiveFieldChanged") = True Then
                        ' Comparing a String with Nothing in VB treats Nothing as an empty string,
                        ' so fields with an empty alias also take this branch.
                        If FieldDescriptor.Alias = Nothing Then
                            'This field holds a result value. so we look to see if it is updated here only.
                            If MathFunctionRow("Formula").ToUpper.indexof("." & FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iResult = 1
                            If MathFunctionRow("Formula").ToUpper.indexof("." & FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iResult = 1
                            If MathFunctionRow("Formula").ToUpper.indexof("SETVALUE(""" & FieldDescriptor.DisplayName.ToUpper.Trim & """") <> -1 Then iResult = 0
                            If MathFunctionRow("resultfield").toupper.indexof(FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iResult = 0
                            If MathFunctionRow("ResultField").ToUpper.indexof(FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iResult = 0
                        Else
                            If MathFunctionRow("Formula").ToUpper.indexof("." & FieldDescriptor.Alias.ToUpper.Trim) <> -1 Then iResult = 1
                            If MathFunctionRow("Formula").ToUpper.indexof("[" & FieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then iResult = 1
                            If MathFunctionRow("Formula").ToUpper.indexof("." & FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iResult = 1
                            If MathFunctionRow("Formula").ToUpper.indexof("." & FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iResult = 1
                            If MathFunctionRow("Formula").ToUpper.indexof("SETVALUE(""" & FieldDescriptor.DisplayName.ToUpper.Trim & """") <> -1 Then iResult = 0
                            If MathFunctionRow("Formula").ToUpper.indexof("""" & FieldDescriptor.DisplayName.ToUpper.Trim & """") <> -1 And _
                           MathFunctionRow("Formula").ToUpper.indexof("SETVALUE(") <> -1 Then iResult = 0

                            If MathFunctionRow("ResultField").ToUpper.indexof(FieldDescriptor.Alias.ToUpper.Trim) <> -1 Then iResult = 0
                            If MathFunctionRow("ResultField").ToUpper.indexof(FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iResult = 0
                            If MathFunctionRow("ResultField").ToUpper.indexof(FieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iResult = 0
                        End If


                    Else
                        'This field holds a result value. so we look to see if it is updated here only.
                        'Fields within a entity can have the same fieldname as a propery name of a contact. 
                        If iResult = -1 Then
                            If MathFunctionRow("Formula").ToUpper.indexof("." & FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iResult = -9
                            If MathFunctionRow("ResultField").ToUpper.indexof(FieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iResult = -8
                        End If
                    End If
                Next
                Return iResult
            End If

        Catch ex As Exception
            'Does not seem to be a way to error test if a property(contact field) exists in a object.
            Return -1
        End Try
        Return -1

    End Function
    ''' <summary>
    ''' Wired to Validated on formula controls by BindControl. Senders without an ACTField property,
    ''' or with a Nothing value, are ignored. The whole dataset is evaluated against the current
    ''' record through the math engine, with this form passed in, presumably so results can be
    ''' written back into its controls, for example through SetValue.
    ''' </summary>
    Public Sub CalculateMathFunctions(sender As Object, e As System.EventArgs)
        Dim sFieldName As String
        Dim oValue As Object
        Try
            'The Me.ActiveControl is the object that owns  controls that show live results for other cusom fields.
            'Get Field Name
            sFieldName = String.Empty
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            sFieldName = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If sFieldName Is Nothing Then Exit Sub

            Math.CalculateValueChanged(HostApplication, _
                                   HostFramework, _
                                   oDSMathFunctions, _
                                   EntityBindingSource.Current, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   oValue, _
                                   ACTData.ACTTableName.TBL_CUSTOM, _
                                   Me)


        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' When assembly or file loading fails, an error dialog is shown. If the user confirms,
            ' the entity's formula language preference switches to C#.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frmError As New frmErrorVB(ex, "CalculateMathFunctions")
                If frmError.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The Boolean argument is ignored; every caller gets the same save.
    ''' </summary>
    Public Function SaveChanges(Save As Boolean) As Boolean
        Return SaveChanges()
    End Function
    ''' <summary>
    ''' Returns True when navigation or closing may continue. Validate first pushes OnValidation
    ''' bindings into the record, and then update is called on the bound Contact or Company, or on
    ''' every item of a bound list. A Cancel result skips the update but still returns True.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Dim i As Integer 'Used if datasource is a array or list
        Dim iIndexCount As Integer  'Used if datasource is a array or list
        Try
            ' With no current record there is nothing to save, and True is returned so the caller
            ' is not blocked.
            If EntityBindingSource.Current Is Nothing Then
                MessageBox.Show("Error saving record. The EntityBindingSource current record was not found.", "Impact", MessageBoxButtons.OK)
                Return True
            End If
            If Me.Validate Then
                If Not Preferences_Entity Is Nothing Then
                    If DialogResult <> Windows.Forms.DialogResult.Cancel Then
                        If TypeOf EntityBindingSource.DataSource Is Contact Then
                            EntityBindingSource.DataSource.update() 'If in break mode update is triggered here! Save always seems to work in debug mode??
                        ElseIf TypeOf EntityBindingSource.DataSource Is Company Then
                            EntityBindingSource.DataSource.update() 'If in break mode update is triggered here! Save always seems to work in debug mode??
                        Else
                            ' For list data sources, every item is updated, not only the current
                            ' one. For example, with four items, update runs for indices 0 to 3.
                            iIndexCount = EntityBindingSource.DataSource.Count - 1
                            For i = 0 To iIndexCount
                                EntityBindingSource.DataSource(i).update()
                            Next
                        End If

                    End If
                    Return True
                Else
                    ' Without entity preferences, the record is marked dirty and False is
                    ' returned, which keeps the form open or stops navigation.
                    isDirty(EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                Dim frmFormField As Windows.Forms.Control
                Dim THROWERROR As String = ""
                ' Only the error texts of top-level controls are collected, each followed by a
                ' carriage return.
                For Each frmFormField In Me.Controls
                    If Len(errorProvider1.GetError(frmFormField)) > 0 Then
                        THROWERROR = THROWERROR & errorProvider1.GetError(frmFormField) & ControlChars.Cr
                    End If
                Next
                If Len(THROWERROR) = 0 Then
                    'Well something is wrong. A validate fail should report something wrong.
                Else
                    MessageBox.Show(THROWERROR, "List Of Errors")
                End If

                MessageBox.Show("Could not save changes at this time.", _
                                "Impact Suite", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & ControlChars.CrLf & ControlChars.CrLf & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            Dim msg As String = ex.Message
            If ex.InnerException IsNot Nothing Then
                msg &= ControlChars.CrLf & ControlChars.CrLf & ex.InnerException.Message
            End If
            MessageBox.Show(msg, _
                            "Error saving record.", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            LogError.Write(ex, "SaveChanges")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Puts the message on every control whose binding member equals the property name. For
    ''' example, passing "LastName" flags each control bound to LastName in that binding manager.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            Dim binding As Binding

            ' try to find the binding that is thrown an error
            For Each binding In pBindingBase.Bindings
                If binding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(binding.Control, pstrErrorMessage)
                End If
            Next binding
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    Public Sub xxxxRefreshUI()
    End Sub

    ''' <summary>
    ''' The bars are found again after a layout loads. Every listed bar button, including the bar's
    ''' own layout drop-down, is turned off.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrLayoutDropdown = FindusrLayoutDropdown()
            usrPanelNavBar = FindNavBar()
            If usrPanelNavBar IsNot Nothing Then
                usrPanelNavBar.Visible = True
                usrPanelNavBar.ACTShowDeleteButton = False
                usrPanelNavBar.ACTShowMathButton = False
                usrPanelNavBar.ACTShowSpelllButton = False
                usrPanelNavBar.ACTShowQuickPrintPrintButton = False
                usrPanelNavBar.ACTShowSaveButton = False
                usrPanelNavBar.ACTShowNewButton = False
                usrPanelNavBar.ACTShowCancelButton = False
                usrPanelNavBar.ACTShowPrintButton = False 'Direct Print Method not used 
                ' The built bar (usrPanelNavBarV2) has no activity, note or history buttons to hide.
                'usrPanelNavBar.ACTShowActivityButton = False
                'usrPanelNavBar.ACTShowNoteButton = False
                'usrPanelNavBar.ACTShowHistoryButton = False
                usrPanelNavBar.ACTShowOpenParentButton = False
                usrPanelNavBar.ACTShowLayoutDropDown = False

            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try
    End Sub
    Public Sub NavBarRemove()
        Try

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try
    End Sub

    ''' <summary>
    ''' Returns an existing usrPanelNavBarV2 if there is one. Otherwise the first older
    ''' usrPanelNavBar is hidden and a new V2 bar is docked at the top in its place. Later calls
    ''' find that added bar, so it is never duplicated. Any failure is rethrown as
    ''' ACTCustomException carrying only the message.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            Dim cControl As System.Windows.Forms.Control
            For Each cControl In Me.Controls
                If TypeOf cControl Is usrPanelNavBarV2 Then
                    Return cControl
                End If
            Next
            For Each cControl In Me.Controls
                If TypeOf cControl Is usrPanelNavBar Then
                    cControl.Visible = False
                    Dim Pnl As usrPanelNavBarV2 = New usrPanelNavBarV2
                    Pnl.Dock = DockStyle.Top
                    Me.Controls.Add(Pnl)
                    Return Pnl
                End If
            Next

        Catch ex As Exception
            Throw New ACTCustomException("FindNavBar: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first top-level usrLayoutDropdownImpact, or Nothing when the layout has none.
    ''' </summary>
    Private Function FindusrLayoutDropdown() As Control
        Try
            Dim cControl As System.Windows.Forms.Control
            For Each cControl In Me.Controls
                If TypeOf cControl Is usrLayoutDropdownImpact Then
                    Return cControl
                End If
            Next

        Catch ex As Exception
            Throw New ACTCustomException("FindusrLayoutDropdown: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The current record must save before the designer opens. Afterwards the formulas are reloaded
    ''' and the form is rebuilt from the layout, because the designer may have changed both.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            If SaveChanges() Then
                'Remove navigation bar so it will be available, else already shown 
                'if form is reloaded in designer mode.
                NavBarRemove()

                Dim frmDesigner As DesignerShell = New DesignerShell(CurrentLayoutFilename, Me, HostTableName, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)
                Try
                    frmDesigner.ShowDialog(HostApplication)
                    Try
                        Gallanex.Common.Toolkit.Backup.BackupImpactSettings(HostFramework)
                    Catch ex As Exception
                        LogError.Write(ex, "SavePreferences:BackupImpactSettings")
                    End Try

                Catch ex As System.IO.FileLoadException
                    'System is blocking reading 
                    If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        ' A copy of the blocked framework assembly is looked for in the framework
                        ' folder named by the runtime version. If the user agrees, it is copied
                        ' into the plug-in folder, and the new copy takes effect after a restart.
                        Dim sFileName As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        Dim sNonBlockingFileName = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"

                        'Ask the user if they want to fix this issue.
                        If File.Exists(sFileName) = True Then
                            If Not File.Exists(sNonBlockingFileName) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & ControlChars.Cr & _
                                                   "Microsoft framework files access was denied." & ControlChars.CrLf & ControlChars.CrLf & _
                                                   "Do you want to correct this other plug-ins behavior?", _
                                                   "Impact Suite", _
                                                   MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Error, _
                                                   MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                                    'Fix the issuse

                                    File.Copy(sFileName, sNonBlockingFileName)
                                    If File.Exists(sNonBlockingFileName) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & ControlChars.CrLf & ControlChars.CrLf & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If

                                End If

                            End If
                        End If

                    Else
                        'Report other issues to programmer.
                        LogError.Write(ex, ex.Message)
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "ToolKitDesigner.ShowDialog")
                    Throw ex

                End Try

                'Refresh math functions. New or old ones were created or updated.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

                'Note: Use softer.
                LayoutChanged(CurrentLayoutFilename)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Finds both bars again on each call, because LayoutChanged replaces all the controls. The
    ''' layout lists come from &lt;workgroup&gt;\Gallanex\Toolkit\&lt;EntityName&gt;, for a contact
    ''' ...\Gallanex\Toolkit\CONTACT_NEW.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            usrPanelNavBar = FindNavBar()
            usrLayoutDropdown = FindusrLayoutDropdown()
            If Not usrLayoutDropdown Is Nothing Then
                usrLayoutDropdown.UpdateLayoutsDropDown( _
                    EntityBindingSource, _
                    HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName, _
                    CurrentLayoutFilename)
            End If

            ' The layout drop-down is refreshed even when the form has no navigation bar.
            If usrPanelNavBar Is Nothing Then Exit Sub 'No message box for now

            usrPanelNavBar.updateNavBar( _
                EntityBindingSource, _
                HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName, _
                CurrentLayoutFilename)

            'Hide designer button based on database folder permissions and user rights.
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateNavBar")
        End Try

    End Sub
    ''' <summary>
    ''' DialogResult is set to OK before Close, so the Closing handler takes the OK branch and runs
    ''' the closing math without saving a second time.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves without closing and confirms only on success; failures already showed their own
    ''' messages.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try

            If SaveChanges() = True Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub


    ''' <summary>
    ''' The form is validated first so typed text reaches the controls' bindings. Only top-level
    ''' TextBoxGallanex controls are checked, one at a time, and per-control errors are ignored.
    ''' </summary>
    Private Sub BtnSpellClick_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnSpellClick
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Me.FindForm.Validate()
            Dim cControl As System.Windows.Forms.Control
            If True Then
                'Unregister Spelling for Custom Text Boxes. 
                For Each cControl In Me.Controls
                    If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                        Try
                            Dim oSpell As DevExpress.XtraSpellChecker.ISpellChecker = SpellChecker1
                            oSpell.UnregisterIgnoreList(cControl)
                            SpellChecker1.Check(cControl)
                        Catch
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "BtnSpellClick_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves before moving. If the save fails, the position stays where it is and the bar is not
    ''' refreshed.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try

            If SaveChanges() = True Then
                'If the first button is clicked move the binding object to the place of the
                'first record. 
                EntityBindingSource.MoveFirst()
                UpdateNavBar()

            End If


        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Same save-then-move flow; the Boolean passed to SaveChanges changes nothing.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try
            If SaveChanges(True) = True Then

                'Instruct the EditItem Form to move back one item
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Same save-then-move flow as the first-record button, moving one record forward.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try

            If SaveChanges() = True Then
                EntityBindingSource.MoveNext()

                Dim result As Boolean = True
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Same save-then-move flow, jumping to the last item of the bound list.
    ''' </summary>
    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try

            If SaveChanges() = True Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Only asks for confirmation; both answers leave the record as it is.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Dim result As MsgBoxResult

        Try

            If MessageBox.Show("Are you sure you want to delete?", _
                                "Impact Suite", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            End If
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current record and refreshes the bar; the bound list stays the same.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            If SaveChanges() = True Then
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' After a successful validation, controls attached to custom tables refresh their display, and
    ''' then the record is saved.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            If Me.Validate() = True Then

                RefreshAll()


                If SaveChanges() = True Then
                    UpdateNavBar()
                End If

            End If

            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' After the user confirms, the form closes with Cancel. If ConfirmCancel is "TRUE", the
    ''' Closing handler asks a second question before the form closes.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            If MessageBox.Show("Are you sure you want to cancel all changes?", _
                                "Impact", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Hides the navigation bar and any designer toolbar and paints the background white so they
    ''' stay out of the captured image. DoEvents lets the form repaint before it is printed to a
    ''' preview, and everything is restored afterwards.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim bLandscape As Boolean = False
            Try
                ' QuickPrintLandscape is written as "TRUE" on first use, so landscape is the
                ' default.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                End If
                bLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)

            Catch ex As Exception
            End Try

            ' Printing.Margins values are in hundredths of an inch, so 30 on each side is 0.3
            ' inch.
            Dim printMargins As New Printing.Margins(30, 30, 30, 30)

            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = printMargins
            Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bLandscape
            Me.usrPanelNavBar.Visible = False

            Me.usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If
            Dim colorBackcolor As Color = Me.BackColor
            Me.BackColor = Color.White
            System.Windows.Forms.Application.DoEvents()
            Me.PrintForm1.Print(Me, CType(0, PowerPacks.Printing.PrintForm.PrintOption))

            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
            End If
            Me.usrPanelNavBar.Visible = True

            Me.BackColor = colorBackcolor

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try


    End Sub

    ''' <summary>
    ''' Only validates the form; nothing is printed.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            If Me.Validate Then

            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try


        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub
    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' Creates a "Call" activity for the contacts of the current record. GetContacts is called
    ''' late-bound, so a current item without that method throws and the error is logged.
    ''' </summary>
    Private Sub usrBtnActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnActivityClick

        Dim oType As Act.Framework.Activities.ActivityType
        Try
            oType = HostFramework.Activities.GetActivityType("Call")
            Activities.CreateActivity(HostApplication, HostFramework, oType, EntityBindingSource.Current.GetContacts(Nothing))

        Catch ex As Exception
            LogError.Write(ex, "usrBtnActivity_Click")
        End Try
    End Sub

    ''' <summary>
    ''' With no binding source, or a data source that is not a custom entity list, a plain note is
    ''' inserted. Notes for custom entity lists are attached to the current record's contacts.
    ''' </summary>
    Private Sub usrBtnNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try
            If EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote() 'Window'!Ha! No name so window Note pretty neat huh!
                Exit Sub
            End If

            If TypeOf EntityBindingSource.DataSource Is Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) Then
                HostApplication.UINoteManager.InsertNote(EntityBindingSource.Current.GetContacts(Nothing))
                Exit Sub
            End If

            HostApplication.UINoteManager.InsertNote()

        Catch ex As Exception
            LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the full system history for the current item's contacts and opportunities. History is
    ''' never assigned, so Nothing is passed for it.
    ''' </summary>
    Private Sub usrBtnHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnHistoryClick
        Dim opt As Gallanex.Common.Views.frmRecordHistoryExtended
        Dim oHistoryType As Act.Framework.Histories.HistoryType
        Dim History As Act.Framework.Histories.History
        oHistoryType = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All)
        Try
            ' The current item must be a CustomSubEntityGallanex; otherwise the cast throws and the
            ' error is only logged.
            opt = New Gallanex.Common.Views.frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, PreferencesNetwork, oHistoryType, DirectCast(EntityBindingSource.Current, Common.Classes.CustomSubEntityGallanex).GetContacts, DirectCast(EntityBindingSource.Current, Common.Classes.CustomSubEntityGallanex).GetOpportunities, History, "")
            opt.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "usrBtnHistory_Click")
        End Try

    End Sub

    ''' <summary>
    ''' LayoutChanged uses the passed path only for its existence test. The controls are rebuilt
    ''' from CurrentLayoutFilename, which reads the stored preference, and that preference is
    ''' updated only after the rebuild, under the EntityName key.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged

        LayoutChanged(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
        PreferencesNetwork.CurrentDetailsLayoutFileName(EntityName, "ListView") = LayoutFileName
    End Sub
    ''' <summary>
    ''' Same handling as the bar's drop-down, for a standalone layout drop-down placed in the
    ''' layout.
    ''' </summary>
    Private Sub usrLayoutDropdown_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrLayoutDropdown.LayoutDropDownChanged
        LayoutChanged(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
        PreferencesNetwork.CurrentDetailsLayoutFileName(EntityName, "ListView") = LayoutFileName
    End Sub
    ''' <summary>
    ''' Unbinds every control, disposes all of them, and rebuilds the form from the layout. A white
    ''' panel fills the form during the rebuild; controls added later sit behind it in z-order, so
    ''' it covers them until it is removed.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If File.Exists(LayoutFileNameAndPath) Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor


                UnBindControls()
                Dim i As Control
                ' A snapshot list is iterated because disposing a child removes it from
                ' Me.Controls.
                For Each i In Me.Controls.Cast(Of Control)().ToList()
                    i.Dispose()
                Next
                Me.Controls.Clear()

                Dim pnlLayout As New System.Windows.Forms.Panel

                pnlLayout.BackColor = Color.White
                Me.Controls.Add(pnlLayout)
                pnlLayout.Dock = DockStyle.Fill
                pnlLayout.Visible = True
                pnlLayout.BringToFront()


                ' The flag is reset so SetBinding binds the newly created controls again when
                ' PopulateControls runs.
                BindingsControlsCompleted = False
                PopulateControls()
                NavBarAdd()
                UpdateNavBar()
                Me.Controls.Remove(pnlLayout)
                pnlLayout.Dispose()
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            End If
            ' The saved position is restored even when the requested layout file does not exist.
            ResetLocation()
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Walks the whole control tree and lets each control attached to a custom table redraw its
    ''' data. Errors inside a subtree are logged and the walk goes on.
    ''' </summary>
    Public Sub RefreshAll()
        Try
            Dim cControl As System.Windows.Forms.Control
            For Each cControl In Me.Controls
                RefreshControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshAll")
        End Try
    End Sub
    Private Sub RefreshControl(cControl As System.Windows.Forms.Control)
        Try
            If TypeOf cControl Is CustomControls.AttachedToCustomTable Then
                DirectCast(cControl, CustomControls.AttachedToCustomTable).RefreshUI()
            End If
            If cControl.HasChildren Then
                Dim ControlSub As System.Windows.Forms.Control
                'Child may be a custome control or a table layout with other controls.
                For Each ControlSub In cControl.Controls
                    RefreshControl(ControlSub)
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshControl")
        End Try
    End Sub
    ''' <summary>
    ''' Checks the spelling of each top-level TextBoxGallanex without changing ignore lists;
    ''' per-control errors are ignored.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim cControl As System.Windows.Forms.Control
        For Each cControl In Me.Controls
            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                Try
                    SpellChecker1.Check(cControl)
                Catch
                End Try
            End If
        Next
    End Sub
#End Region

End Class
