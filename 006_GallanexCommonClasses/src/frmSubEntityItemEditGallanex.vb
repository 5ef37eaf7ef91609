Imports System.ComponentModel
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class frmSubEntityItemEditGallanex

    ''' <summary>
    ''' Handlers receive a CustomEntityItemEventArgs built from the current record, the parent item,
    ''' the entity name, the manager and the binding source. Handlers of the before-save and close
    ''' events can set its Cancel to stop that step; for the other events Cancel is not read back.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As Gallanex.Common.Classes.CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Every event here is Shared, so a subscriber hears it from all instances of this form at once
    ''' and must tell them apart by sender or by the record in the arguments. The sender is the
    ''' current or removed record for record events, the control for field validation events, and
    ''' the form for the open and close events.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidated As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised with empty EventArgs just before EventFormOpen when a Show method runs, and just
    ''' before EventFormClose when a close goes ahead.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler
    ''' <summary>
    ''' Declared with the UI handler type but raised with a CustomEntityItemEventArgs that also
    ''' carries Preferences_Entity, so subscribers can cast e to reach the record; on close, setting
    ''' Cancel on those arguments keeps the form open.
    ''' </summary>
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler
    ''' <summary>
    ''' Declared WithEvents, so every Handles usrPanelNavBar clause below is attached to whichever
    ''' bar NavBarAdd last assigned; after a layout change the handlers move to the bar of the new
    ''' layout.
    ''' </summary>
    Private WithEvents usrPanelNavBar As Gallanex.Common.Classes.usrPanelNavBarV2
    ''' <summary>
    ''' Also WithEvents; its LayoutDropDownChanged handler follows the dropdown that NavBarAdd finds
    ''' in the current layout.
    ''' </summary>
    Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact
    ''' <summary>
    ''' Read by EntityName and EntityDisplayName only when no entity manager is set.
    ''' </summary>
    Private _EntityName As String = String.Empty
    Friend _HostFramework As Act.Framework.ActFramework
    Friend _HostApplication As Object
    ''' <summary>
    ''' Picks the fixed names returned by EntityName and decides which field lookup BindControl
    ''' uses.
    ''' </summary>
    Friend HostTableName As ACTData.ACTTableName
    ''' <summary>
    ''' Per-entity view preferences; window bounds are stored in it under the keys built by
    ''' ResetLocation and SaveLocation.
    ''' </summary>
    Friend Preferences_Entity As Gallanex.Common.Classes.Preferences_View
    ''' <summary>
    ''' Network preferences used for ConfirmCancel, QuickPrintLandscape, the formula colors and the
    ''' formula data set; the constructor creates one when none is passed and OpenDesigner replaces
    ''' it.
    ''' </summary>
    Friend PreferencesNetwork As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Chooses the Math routine that CalculateMathFunctions runs: FormOpen when a Show method runs,
    ''' FormClose when a close goes ahead with OK or after a successful save, FieldChanged for the
    ''' value-changed routine, and All for the math button.
    ''' </summary>
    Public Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum

    ''' <summary>
    ''' Current is reached late bound, so any record with a GetContacts method works. The result is
    ''' Nothing when there is no current record or when the call throws, and the error is logged.
    ''' </summary>
    Public Function CurrentContactList() As Act.Framework.Contacts.ContactList
        Try
            If EntityBindingSource.Current IsNot Nothing Then Return CType(EntityBindingSource.Current.GetContacts(Nothing), Act.Framework.Contacts.ContactList)
        Catch ex As Exception
            LogError.Write(ex, "CurrentContactList")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Calls CurrentContactList again for the check, the count and the item, so the record is
    ''' queried up to three times. Returns the first contact, or Nothing for a missing or empty
    ''' list.
    ''' </summary>
    Public Function CurrentContact() As Act.Framework.Contacts.Contact
        Try
            If CurrentContactList() IsNot Nothing Then
                If CurrentContactList.Count > 0 Then Return CurrentContactList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CurrentContact")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same pattern as CurrentContactList, for the companies attached to the current record.
    ''' </summary>
    Public Function CurrentCompanyList() As Act.Framework.Companies.CompanyList
        Try
            If EntityBindingSource.Current IsNot Nothing Then Return CType(EntityBindingSource.Current.GetCompanies(Nothing), Act.Framework.Companies.CompanyList)
        Catch ex As Exception
            LogError.Write(ex, "CurrentCompanyList")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' First company of the attached list, or Nothing when the list is missing or empty; the list
    ''' is fetched again for each use.
    ''' </summary>
    Public Function CurrentCompany() As Act.Framework.Companies.Company
        Try
            If CurrentCompanyList() IsNot Nothing Then
                If CurrentCompanyList.Count > 0 Then Return CurrentCompanyList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CurrentCompany")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same pattern as CurrentContactList, for attached groups.
    ''' </summary>
    Public Function CurrentGroupList() As Act.Framework.Groups.GroupList
        Try
            If EntityBindingSource.Current IsNot Nothing Then Return CType(EntityBindingSource.Current.GetGroups(Nothing), Act.Framework.Groups.GroupList)
        Catch ex As Exception
            LogError.Write(ex, "CurrentGroupList")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' First attached group, or Nothing when the list is missing or empty.
    ''' </summary>
    Public Function CurrentGroup() As Act.Framework.Groups.Group
        Try
            If CurrentGroupList() IsNot Nothing Then
                If CurrentGroupList.Count > 0 Then Return CurrentGroupList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CurrentGroup")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same pattern as CurrentContactList, for attached opportunities.
    ''' </summary>
    Public Function CurrentOpportunityList() As Act.Framework.Opportunities.OpportunityList
        Try
            If EntityBindingSource.Current IsNot Nothing Then Return CType(EntityBindingSource.Current.GetOpportunities(Nothing), Act.Framework.Opportunities.OpportunityList)
        Catch ex As Exception
            LogError.Write(ex, "CurrentOpportunityList")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' First attached opportunity, or Nothing when the list is missing or empty.
    ''' </summary>
    Public Function CurrentOpportunity() As Act.Framework.Opportunities.Opportunity
        Try
            If CurrentOpportunityList() IsNot Nothing Then
                If CurrentOpportunityList.Count > 0 Then Return CurrentOpportunityList.Item(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CurrentOpportunity")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The constructor overwrites both defaults. The modes are passed on to
    ''' SubEntityItemAddDefaultValues, the print dialog and the parent editor.
    ''' </summary>
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Detail
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.General

    Public Property EntityViewMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one activity is seen by every instance of the form; setting it has no further
    ''' effect in this class.
    ''' </summary>
    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
            If Not _Activity Is Nothing Then

            End If
        End Set
    End Property
    Friend Shared _Activity As Act.Framework.Activities.Activity

    ''' <summary>
    ''' Needs an entity manager, because ManagedEntity is read directly without a check.
    ''' </summary>
    Public Function GetEntityName() As String
        Return Utilities.Strings.ProperCase(EntityManager.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' Throws InvalidCastException when Current is not a CustomSubEntityGallanex, for example after
    ''' ShowEntityDialog was given a contact list.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return CType(EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function

    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function

    ''' <summary>
    ''' Setting the field to Nothing also detaches the WithEvents handlers for DataError,
    ''' DataMemberChanged and CurrentChanged.
    ''' </summary>
    Public Sub ClearEntityBindingSource()
        EntityBindingSource = Nothing
    End Sub

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

    Public Function GetHostFramework() As Act.Framework.ActFramework
        Return HostFramework
    End Function

    ''' <summary>
    ''' The cast throws InvalidCastException when HostApplication holds something other than an
    ''' ActApplication.
    ''' </summary>
    Public Function GetHostApplication() As Act.UI.ActApplication
        Return CType(HostApplication, Act.UI.ActApplication)
    End Function

    ''' <summary>
    ''' Kept as Object and used late bound, for example through UINoteManager and ActFramework in
    ''' the note and history handlers, and as the owner window of dialogs.
    ''' </summary>
    Public Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = value
        End Set
    End Property

    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' Tracks unsaved edits reported through isDirty; SaveChanges clears it after a save and sets
    ''' it when a before-save handler cancels.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Copied from the record's IsNew by the ShowEntity and ShowEntityDialog overloads that
    ''' position the binding source.
    ''' </summary>
    Friend _isNew As Boolean = False

    Public Function GetIsNew() As Boolean
        Return Me._isNew
    End Function

    ''' <summary>
    ''' The parameter is only the sender of CustomSubEntityIsDirty, and the getter ignores it.
    ''' Setting True raises that event; both True and False are passed on to
    ''' usrPanelNavBarV2.isDirty.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            If value = True Then
                Dim e As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, e)
            End If
            usrPanelNavBarV2.isDirty = value
        End Set
    End Property

    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(ByVal value As Boolean)
            _NeedToRefreshList = value
        End Set
    End Property

    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = value
        End Set
    End Property

    ''' <summary>
    ''' With a manager, the managed entity's name wins. Without one, the four host tables map to
    ''' fixed upper-case names, and any other table, such as TBL_CUSTOM, falls back to the stored
    ''' _EntityName. Layout folders, preference keys, the formula data set and the icon path are all
    ''' built from this value.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Select Case HostTableName
                    Case ACTData.ACTTableName.TBL_CONTACT : Return "CONTACT"
                    Case ACTData.ACTTableName.TBL_COMPANY : Return "COMPANY"
                    Case ACTData.ACTTableName.TBL_GROUP : Return "GROUP"
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY : Return "OPPORTUNITY"
                End Select
                Return _EntityName
            End If
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike EntityName this ignores HostTableName, so without a manager it returns the stored
    ''' name even for the contact table.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property

    Private Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Private Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents: the DataError, DataMemberChanged and CurrentChanged handlers follow whatever
    ''' instance the property holds.
    ''' </summary>
    Private WithEvents _EntityBindingSource As System.Windows.Forms.BindingSource
    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal value As CustomSubEntityGallanex)
            _ParentEntityItem = value
        End Set
    End Property

    Private Property ParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = value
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
    ''' The name is taken only when CurrentLayoutFileExists reports the file, so a missing file
    ''' keeps the old name. The controls are not rebuilt here; LayoutChanged does that.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub

    ''' <summary>
    ''' When the file is missing, a DesignerShell is constructed for that name with the form, the
    ''' host table, the entity and its descriptor, and the file is checked again. The result is True
    ''' only if the file exists after that. Any exception is logged and gives False. The
    ''' constructor, PopulateControls, SetCurrentLayoutFileName and LayoutChanged all call this, so
    ''' the check can run more than once for one layout.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If File.Exists(CurrentLayoutFileName) Then Return True
            If Not File.Exists(CurrentLayoutFileName) Then
                Dim designer As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, HostTableName, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If
            If File.Exists(CurrentLayoutFileName) Then Return True
            Return False
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Raised only by the setter, and only when the name really changes.
    ''' </summary>
    Public Event CurrentLayoutFileNameChanged As EventHandler
    Dim _currentLayoutFileName As String = String.Empty
    Public Property CurrentLayoutFileName() As String
        Get
            Return _currentLayoutFileName
        End Get
        Set(ByVal value As String)
            ' The comparison ignores case, so DETAIL and Detail count as the same name and raise
            ' no event. This also ends the loop started by CurrentLayoutFileName_Changed, which
            ' assigns the same value back.
            If String.Equals(_currentLayoutFileName, value, StringComparison.OrdinalIgnoreCase) Then Exit Property
            _currentLayoutFileName = value
            RaiseEvent CurrentLayoutFileNameChanged(Me, EventArgs.Empty)
        End Set
    End Property


    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub ScaleControl(ByVal factor As System.Drawing.SizeF, ByVal specified As System.Windows.Forms.BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
    End Sub

    ''' <summary>
    ''' Dictionaries are read from Plugins\Gallanex Computing\Dictionaries under the host
    ''' application's startup folder.
    ''' </summary>
    Dim DictionaryPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\Dictionaries\"
    ''' <summary>
    ''' The constructor sets it to check as you type; BindControl and the spell button take each
    ''' TextBoxGallanex off its ignore list.
    ''' </summary>
    Protected WithEvents SpellChecker1 As New DevExpress.XtraSpellChecker.SpellChecker
    ''' <summary>
    ''' Created in the constructor, outside design mode, and owned by the components container, so
    ''' it is disposed with the form.
    ''' </summary>
    Protected WithEvents SharedDictionaryStorage1 As DevExpress.XtraSpellChecker.SharedDictionaryStorage
    Protected SpellOptions1 As New DevExpress.XtraSpellChecker.OptionsSpelling

    Private _ACTTable As String = String.Empty

    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Set by btnDelete_Click when a record was removed and another one became current.
    ''' </summary>
    Private _NeedToRefreshList As Boolean = False

    ''' <summary>
    ''' Posted by FormClosing through BeginInvoke, so it runs after the current close has been
    ''' refused; a DialogResult other than Abort is left alone.
    ''' </summary>
    Private Sub ResetAbortResult()
        If DialogResult = Windows.Forms.DialogResult.Abort Then DialogResult = Windows.Forms.DialogResult.None
    End Sub

    ''' <summary>
    ''' The arguments are stored before anything else uses them. The handler for
    ''' CurrentLayoutFileNameChanged is added last, after the first PopulateControls has run.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As ACTData.ACTTableName, ByVal EntityViewMode As Utilities.GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As Utilities.GallanexEnumorators.EntityTabMode, ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, ByVal Preferences_Entity As Preferences_View, ByVal Preferences As Preferences_Impact, ByVal CurrentLayoutFileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            EntityBindingSource = cBindingSource
            EntityManager = cEntityManager
            ' EntityManager must be set before this line: EntityName, used for the descriptor,
            ' reads the manager's entity name and otherwise falls back to the host table.
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            EntityGridEx = cEntityGridEx
            ParentEntityManager = cParentEntityManager
            ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            If Me.CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            Else
                ' Kept, so that PopulateControls names the missing file.
                Me.CurrentLayoutFileName = If(CurrentLayoutFileName, String.Empty)
            End If
            If EntityBindingSource IsNot Nothing Then
                ' The error provider shares the binding source's data source and member, so errors
                ' set on the record's columns appear beside the bound controls and keep blinking.
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            ' The local preference folder lies under the user preference path; the shared folder
            ' is the Act workgroup path.
            Dim PreferencePath As String = Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
            Dim PreferenceSharedPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
            ' A passed-in preferences object whose shared folder does not exist is pointed at
            ' <workgroup>\Gallanex\Toolkit\ instead.
            If PreferencesNetwork IsNot Nothing AndAlso Not Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = PreferenceSharedPath & "\Gallanex\Toolkit\"
            End If
            ' Checked after the folder correction above, which is skipped when no object was
            ' passed in.
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(PreferencePath, PreferenceSharedPath, HostFramework.CurrentDatabase)
            End If
            If Me.Preferences_Entity Is Nothing Then
                ' Built from PreferencesNetwork.SharedPreferences, so the network preferences must
                ' exist first, which the step above ensures.
                Me.Preferences_Entity = New Preferences_View(PreferencePath, PreferenceSharedPath, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            End If

        Catch ex As Exception
            ' Rethrows the same exception, so a failure in this block stops construction before
            ' any layout is loaded.
            Throw
        End Try


        Try
            ' Dictionaries come from DictionaryPath. A failure anywhere in this block is logged,
            ' and the form still opens without the spell checker being fully set up.
            If DesignMode = False Then
                ' Create a shared dictionary storage.
                SharedDictionaryStorage1 = New DevExpress.XtraSpellChecker.SharedDictionaryStorage(Me.components)
                ' Add new dictionaries to the end of the collection.
                Dim addedDictionaries As DevExpress.XtraSpellChecker.DictionaryCollection = SharedDictionaryStorage1.Dictionaries
                Spelling.PopulateDefaultDictionary(DictionaryPath)
                Spelling.PopulateDictionaries(DictionaryPath, addedDictionaries)
                SpellChecker1.Culture = System.Globalization.CultureInfo.CurrentCulture
                SpellChecker1.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
                SpellChecker1.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
                ' These registrations go to the DevExpress Default managers and so apply to the
                ' whole process. They let the as-you-type checker treat TextBoxGallanex like a
                ' plain TextBox.
                DevExpress.XtraSpellChecker.Native.SpellCheckTextControllersManager.Default.RegisterClass(GetType(Gallanex.Common.Classes.CustomControls.TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.SimpleTextBoxTextController))
                DevExpress.XtraSpellChecker.Native.SpellCheckTextBoxBaseFinderManager.Default.RegisterClass(GetType(Gallanex.Common.Classes.CustomControls.TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.TextBoxFinder))
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Load.SpellCheker")
        End Try

        ' Layout is suspended while the layout file creates the controls and the bars are
        ' attached. NavBarAdd must follow PopulateControls because the bar is one of the layout's
        ' controls. UpdateNavBar is called again because the call inside PopulateControls ran
        ' before any bar had been found.
        Me.SuspendLayout()
        PopulateControls()
        NavBarAdd()
        UpdateNavBar()
        ' Set here as well, so the window is sizable even when no layout file was loaded.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Me.ResumeLayout()

        Try
            ' The icon is read from <workgroup>\Gallanex\Toolkit\<EntityName>.jpg, for example
            ' ...\Gallanex\Toolkit\INVOICE.jpg.
            Dim icoGallanex As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & ".jpg"
            If File.Exists(icoGallanex) Then
                Dim customBmp As Bitmap = Nothing
                ' The file is read through a stream closed by Using, and the bitmap is converted
                ' to an icon before it is disposed.
                Using bmpStream As New IO.FileStream(icoGallanex, IO.FileMode.Open)
                    customBmp = CType(Image.FromStream(bmpStream), Bitmap)
                End Using
                Me.Icon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(customBmp)
                customBmp.Dispose()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Icon.FromHandle")
        End Try

        Try
            AddHandler Me.CurrentLayoutFileNameChanged, AddressOf CurrentLayoutFileName_Changed
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads the name back from the sender. For this form's own event the value is unchanged, so
    ''' the setter exits without raising the event again.
    ''' </summary>
    Private Sub CurrentLayoutFileName_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Me.CurrentLayoutFileName = CType(sender, frmSubEntityItemEditGallanex).CurrentLayoutFileName
    End Sub

    Private Sub Me_SizeChanged(sender As Object, e As EventArgs)
        Dim SS As String = ""
    End Sub


    ''' <summary>
    ''' Public entry that ignores its argument and rebuilds from CurrentLayoutFileName.
    ''' </summary>
    Public Sub PopulateControls(ss As String)
        PopulateControls()
    End Sub

    ''' <summary>
    ''' FormLayoutSync is constructed with the form and the layout file and is not kept. The window
    ''' is then made sizable and scrollable, given a control box and taken out of the maximized
    ''' state. Bindings are set only when a binding source exists. A missing layout shows a warning
    ''' that names the file, or says that none was passed. The title comes from the managed entity's
    ''' display name, so without a manager that step throws and is logged.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Dim FormSync As Gallanex.UI.Designer.FormLayoutSync = New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                FormSync = Nothing
                If FormBorderStyle <> Windows.Forms.FormBorderStyle.Sizable Then FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                If Me.AutoScroll = False Then Me.AutoScroll = True
                If Me.ControlBox = False Then Me.ControlBox = True
                If Me.WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
                If EntityBindingSource IsNot Nothing Then
                    ' SetBinding does its work once per layout because of
                    ' BindingsControlsCompleted; LayoutChanged clears that flag before it calls
                    ' here.
                    SetBinding()
                    UpdateNavBar()
                End If
            Else
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            Me.Text = EntityManager.ManagedEntity.DisplayName
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    ''' <summary>
    ''' Modeless show for a binding source that is already positioned. The open events and the
    ''' form-open formulas run before the window appears. Every path returns DialogResult.Cancel as
    ''' an Object, so the result says nothing about what the user did.
    ''' </summary>
    Public Function ShowEntity() As Object

        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
        Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, Me.EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
        RaiseEvent EventFormOpen(Me, ea)

        CalculateMathFunctions(MathMode.FormOpen)
        Try
            ' A minimized window is restored before it is brought to the front and activated.
            If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
            Me.BringToFront()
            Activate()
            Show()
        Catch ef As FormatException
            ' Yes strips the bindings and shows the form again without data; No falls through to
            ' the final Cancel result.
            If MessageBox.Show(ef.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' The children and the controls nested in them lose their bindings.
                For Each cControl As Control In Me.Controls
                    ClearBindings(cControl)
                Next
                Try
                    Show()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntity:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch efme As OutOfMemoryException
            MessageBox.Show(efme.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Modeless show with HostApplication as owner. The list becomes the binding source's data, and
    ''' the position is the item's index found by its ID. A missing list returns Abort without
    ''' showing the form. A missing item skips both the data source and the positioning, but the
    ''' form is still shown. The result is Cancel after a normal show and None if Show throws.
    ''' </summary>
    Public Function ShowEntity(SubEntityItem As CustomSubEntityGallanex, SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)) As Windows.Forms.DialogResult
        Try
            If SubEntityItem Is Nothing Then Exit Try
            If SubEntityList IsNot Nothing Then
                EntityBindingSource.DataSource = SubEntityList
            Else
                LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                Return Windows.Forms.DialogResult.Abort
            End If
            _isNew = SubEntityItem.IsNew
            EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
            EntityBindingSource.ResetCurrentItem()
            UpdateNavBar()
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, ea)

            CalculateMathFunctions(MathMode.FormOpen)
            ' Esc triggers the layout's ButtonCancelGallanex1 when the layout has one.
            CancelButton = ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me)
            Dim result As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Cancel
            Try
                If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
                Me.BringToFront()
                Activate()
                ' The record buttons of the bar are hidden for this modeless view.
                usrPanelNavBar.ACTShowNavigationButton = False
                Show(HostApplication)
            Catch ex As Exception
                result = Windows.Forms.DialogResult.None
            End Try
            Return result
        Catch ef As FormatException
            If MessageBox.Show(ef.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    ClearBindings(cControl)
                Next
                Try
                    ShowDialog()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch efme As OutOfMemoryException
            MessageBox.Show(efme.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch epde As Act.Framework.PermissionDeniedException
            MessageBox.Show(epde.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Modal dialog over a contact list. Unlike the sub-entity overloads, the list is assigned only
    ''' when the binding source has no data source yet, so a source set earlier is kept while the
    ''' position is still the contact's index in ContactList. A missing list returns Abort.
    ''' Otherwise the dialog's own result is returned, or Cancel after an error.
    ''' </summary>
    Public Function ShowEntityDialog(Contact As Act.Framework.Contacts.Contact, ContactList As Act.Framework.Contacts.ContactList) As System.Windows.Forms.DialogResult
        Try
            If Contact Is Nothing Then Exit Try
            If ContactList IsNot Nothing Then
                If EntityBindingSource.DataSource Is Nothing Then EntityBindingSource.DataSource = ContactList
            Else
                LogError.Write(New Exception("Error: ContactList can not be empty."), "ShowEntityDialog")
                Return Windows.Forms.DialogResult.Abort
            End If
            _isNew = Contact.IsNew

            EntityBindingSource.Position = ContactList.IndexOfKey(Contact.ID)

            EntityBindingSource.ResetCurrentItem()
            UpdateNavBar()
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, Me.EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, ea)
            CalculateMathFunctions(MathMode.FormOpen)
            ' With a host, the dialog is shown with the host as its owner.
            If HostApplication IsNot Nothing Then
                Return Me.ShowDialog(HostApplication)
            Else
                Return Me.ShowDialog()
            End If
        Catch ef As FormatException
            If MessageBox.Show(ef.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    ClearBindings(cControl)
                Next
                Try
                    ShowDialog()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch efme As OutOfMemoryException
            MessageBox.Show(efme.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch epde As Act.Framework.PermissionDeniedException
            MessageBox.Show(epde.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function


    ''' <summary>
    ''' Modal version of the sub-entity ShowEntity, with the same setup and positioning, but shown
    ''' with ShowDialog and returning the user's DialogResult. AutoScaleMode is turned off just
    ''' before showing. An exception from ShowDialog gives None, other errors give Cancel, and a
    ''' missing list gives Abort.
    ''' </summary>
    Public Function ShowEntityDialog(SubEntityItem As CustomSubEntityGallanex, SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)) As System.Windows.Forms.DialogResult
        Try
            If SubEntityItem Is Nothing Then Exit Try
            If SubEntityList IsNot Nothing Then
                EntityBindingSource.DataSource = SubEntityList
            Else
                LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                Return Windows.Forms.DialogResult.Abort
            End If
            _isNew = SubEntityItem.IsNew
            EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
            EntityBindingSource.ResetCurrentItem()
            UpdateNavBar()
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, ea)

            CalculateMathFunctions(MathMode.FormOpen)
            CancelButton = ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me)
            Dim result As System.Windows.Forms.DialogResult
            Me.AutoScaleMode = Windows.Forms.AutoScaleMode.None

            result = Windows.Forms.DialogResult.None
            Try
                If HostApplication IsNot Nothing Then
                    result = ShowDialog(HostApplication)
                Else
                    result = ShowDialog()
                End If

            Catch ex As Exception
                result = Windows.Forms.DialogResult.None
            End Try
            Return result

        Catch ef As FormatException
            If MessageBox.Show(ef.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    ClearBindings(cControl)
                Next
                Try
                    ShowDialog()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch efme As OutOfMemoryException
            MessageBox.Show(efme.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch epde As Act.Framework.PermissionDeniedException
            MessageBox.Show(epde.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function


    ''' <summary>
    ''' Keys are built as Name_EntityName_LayoutFileNameWithoutExtension. For a layout file named
    ''' Detail, the first key is frmSubEntityItemEditGallanex_INVOICE_Detail.X. On a mobile computer
    ''' the window takes the host window's bounds, so HostApplication must be a Form. Any failure,
    ''' such as stored text that CInt cannot convert, leaves the current position.
    ''' </summary>
    Private Sub ResetLocation()
        Try
            Dim S As String = ""
            If Computer.isMobile Then
                DesktopBounds = CType(HostApplication, Form).DesktopBounds
                Location = CType(HostApplication, Form).Location
            Else
                S = Me.Name & "_" & EntityName & "_" & Computer.JustFileNameNoExt(Me.CurrentLayoutFileName)
                ' An empty X means nothing has been saved yet for this form, entity and layout, so
                ' the default placement stays.
                If Preferences_Entity.GetValue(S & ".X") <> String.Empty Then
                    If Preferences_Entity.GetValue(S & ".Maximized") = "TRUE" Then
                        WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        ' Both coordinates must be above zero, so a window saved at X 0 is not
                        ' restored, nor one saved at negative coordinates. And evaluates both CInt
                        ' calls even when the first test fails.
                        If CInt(Preferences_Entity.GetValue(S & ".X")) > 0 And CInt(Preferences_Entity.GetValue(S & ".Y")) > 0 Then
                            Dim ss As Rectangle = DesktopBounds
                            Dim ssa As Point = Me.Location
                            DesktopBounds = New Rectangle(CInt(Preferences_Entity.GetValue(S & ".X")), CInt(Preferences_Entity.GetValue(S & ".Y")), CInt(Preferences_Entity.GetValue(S & ".Width")), CInt(Preferences_Entity.GetValue(S & ".Height")))
                            Location = New Point(CInt(Preferences_Entity.GetValue(S & ".X")), CInt(Preferences_Entity.GetValue(S & ".Y")))
                            ' IsOnScreen needs the whole window inside one screen's working area;
                            ' otherwise the bounds and location from before are put back.
                            If Not IsOnScreen(Me) Then
                                DesktopBounds = ss
                                Location = ssa
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on Load, so saved bounds apply before the window is first shown.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(sender As Object, e As EventArgs) Handles Me.Load
        ResetLocation()

    End Sub

    ''' <summary>
    ''' The form's rectangle must fit completely inside the working area of a single screen. An 800
    ''' by 600 window at 1700,100 on a screen 1920 wide ends at 2500, crosses the right edge and
    ''' gives False, even when a second screen continues the desktop there.
    ''' </summary>
    Public Function IsOnScreen(ByVal form As Form) As Boolean
        Dim screens As Screen() = Screen.AllScreens
        For Each oScreen As Screen In screens
            Dim formRectangle As New Rectangle(form.Left, form.Top, form.Width, form.Height)
            If oScreen.WorkingArea.Contains(formRectangle) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Handles Closing together with FormClosing. Abort, left behind by a refused cancel, keeps the
    ''' form open. Otherwise unsaved changes of the current record are offered for saving: Yes turns
    ''' into OK, and a failed save keeps the form open with DialogResult None, while No turns into
    ''' Cancel. The current record must be a MutableEntity; otherwise the cast throws and the error
    ''' is only logged.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Return
            Else
                If CType(EntityBindingSource.Current, Act.Framework.MutableEntities.MutableEntity).HasChanges Then
                    Dim sChangeNow As Windows.Forms.DialogResult = MessageBox.Show("Save changes?", EntityName, MessageBoxButtons.YesNo)
                    Select Case sChangeNow
                        Case Windows.Forms.DialogResult.Yes
                            DialogResult = Windows.Forms.DialogResult.OK
                            If Not SaveChanges() Then
                                DialogResult = Windows.Forms.DialogResult.None
                                e.Cancel = True
                                Return
                            End If
                        Case Windows.Forms.DialogResult.No : DialogResult = Windows.Forms.DialogResult.Cancel
                    End Select
                End If
                If DialogResult = Windows.Forms.DialogResult.Cancel Then
                    ' The close events of a cancel are raised by FormClosing once the cancel is
                    ' confirmed.
                    e.Cancel = False

                    ' Return leaves before the SaveLocation at the end of the method, so the
                    ' window position is saved here.
                    SaveLocation()

                    Return
                Else
                    ' OK, from Save and Close or from answering Yes above, closes after the close
                    ' events and the form-close formulas; a close handler that sets Cancel on the
                    ' arguments keeps the form open.
                    If DialogResult = System.Windows.Forms.DialogResult.OK Then
                        e.Cancel = False

                        RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                        Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                        RaiseEvent EventFormClose(Me, ea)

                        CalculateMathFunctions(MathMode.FormClose)
                        e.Cancel = ea.Cancel
                    Else
                        ' Any other result, such as None, saves first and lets the form close only
                        ' when the save succeeds.
                        If SaveChanges() = True Then

                            e.Cancel = False
                            RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                            Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                            RaiseEvent EventFormClose(Me, ea)
                            CalculateMathFunctions(MathMode.FormClose)
                            e.Cancel = ea.Cancel
                        Else
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try
        ' Reached unless one of the early returns was taken, so a close refused by a failed save
        ' in the last branch still writes the position.
        SaveLocation()
    End Sub


    ''' <summary>
    ''' The keys match ResetLocation: the form name, the entity name and the layout file name
    ''' without extension, each followed by .X, .Y, .Width, .Height or .Maximized. With
    ''' usrDesignerToolbar present the stored height is 24 less, so a window 700 high is stored as
    ''' 676. Location is written even when the window is maximized, and every error is ignored.
    ''' </summary>
    Private Sub SaveLocation()
        Try
            Dim S As String = Me.Name & "_" & EntityName & "_" & Computer.JustFileNameNoExt(Me.CurrentLayoutFileName)
            Preferences_Entity.SetValue(S & ".X", Me.Location.X)
            Preferences_Entity.SetValue(S & ".Y", Me.Location.Y)
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(S & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(S & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(S & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(S & ".Height", Me.Size.Height - 24)
            End If
            Preferences_Entity.SetValue(S & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs only for Cancel. The ConfirmCancel preference is written as FALSE the first time it is
    ''' missing. When it is TRUE the user is asked, with No as the default. No sets Abort, which
    ''' makes the other Closing handler refuse this close as well; Abort is cleared once this close
    ''' is over, so a later close is handled again.
    ''' </summary>
    Private Sub FormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            ' Yes by default, so with ConfirmCancel missing or FALSE the cancel goes ahead without
            ' a question.
            Dim DR As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then DR = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If DR = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                DialogResult = Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                Dim closeArgs As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                RaiseEvent EventFormClose(Me, closeArgs)
                ' A close handler can still keep the form open by setting Cancel; the cancel event
                ' below is raised either way, with the current record as sender.
                e.Cancel = closeArgs.Cancel
                Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, ea)
            Else
                e.Cancel = True
                DialogResult = Windows.Forms.DialogResult.Abort
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks the top-level controls; UnBindControl recurses into their children.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            For Each oControl As Control In Me.Controls
                UnBindControl(oControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

    ''' <summary>
    ''' Set as soon as SetBinding starts, so bindings and handlers are added once per layout;
    ''' LayoutChanged clears it before repopulating.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean

    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True
            ' A copied array is walked, so changes to the Controls collection during binding do
            ' not break the loop.
            For Each oControl As Control In Me.Controls.Cast(Of Control).ToArray()
                BindControl(oControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub


    ''' <summary>
    ''' Gives each control the form's context through TypeDescriptor. Any control exposing a
    ''' property named HostFramework, HostApplication, ParentEntityManager, ParentEntityItem,
    ''' EntityBindingSource, EntityDescriptor, EntityManager or EntityName receives the form's
    ''' value, whatever its type. A control whose ACTField is not empty gets validation handlers,
    ''' formula handlers and colors, and a data binding when its field is found. Children are
    ''' handled recursively.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            errorProvider1.SetError(cControl, "")
            If TypeDescriptor.GetProperties(cControl).Item("HostFramework") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Me.HostFramework)
            If TypeDescriptor.GetProperties(cControl).Item("HostApplication") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Me.HostApplication)
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            If TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            If TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            If TypeDescriptor.GetProperties(cControl).Item("EntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, EntityManager)
            If TypeDescriptor.GetProperties(cControl).Item("EntityName") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, EntityName)
            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then
                Dim sActField As String = String.Empty
                sActField = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)
                If sActField <> String.Empty Then
                    If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                        Try
                            Dim oSpell As DevExpress.XtraSpellChecker.ISpellChecker = SpellChecker1
                            oSpell.UnregisterIgnoreList(cControl)
                        Catch ex As Exception

                        End Try
                    End If
                    ' Both handlers are added on every call; SetBinding limits the calls to one
                    ' pass per layout through BindingsControlsCompleted.
                    AddHandler cControl.Validated, New System.EventHandler(AddressOf cControl_Validated)
                    AddHandler cControl.Validating, New System.ComponentModel.CancelEventHandler(AddressOf cControl_Validating)

                    ' 1 marks a formula input and 0 a formula result; -1 and the codes -9 and -8
                    ' from inactive rows add nothing. Only pure white backgrounds are replaced, so
                    ' a color chosen in the layout is kept.
                    Select Case FieldCalculationType(sActField)
                        Case 1 'Math Field
                            AddHandler cControl.Validated, New System.EventHandler(AddressOf CalculateMathFunctions)
                            ' Inputs that are a BaseControl also recalculate on every
                            ' EditValueChanged, not only on Validated.
                            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.BaseControl Then AddHandler CType(cControl, Gallanex.Common.Classes.CustomControls.BaseControl).EditValueChanged, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0 'Math Function - Result Field
                            AddHandler cControl.Validated, New System.EventHandler(AddressOf CalculateMathFunctions)
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.BaseControl Then
                                CType(cControl, Gallanex.Common.Classes.CustomControls.BaseControl).BorderSize = 2
                                CType(cControl, Gallanex.Common.Classes.CustomControls.BaseControl).BorderColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                    End Select

                    ' Starts as the text False, so a control without an ACTBindable property is
                    ' never bound and never force-enabled.
                    Dim sACTBindable As String = False
                    If TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then sACTBindable = TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)
                    ' Text is bound unless the control names another property in ACTPropertyName.
                    Dim sACTProperty As String = "Text"
                    If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then sACTProperty = TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
                    ' The creator, editor and manager user-name fields are never bound, whatever
                    ' ACTBindable says.
                    If sActField.ToUpper = "CREATEUSERNAME" Or sActField.ToUpper = "EDITUSERNAME" Or sActField.ToUpper = "MANAGERUSERNAME" Then sACTBindable = False
                    Dim blnEnable As Boolean = False
                    Dim blnReadOnly As Boolean = False
                    ' Only TBL_CUSTOM and TBL_CONTACT look the field up; for any other host table
                    ' blnEnable stays False and no binding is made.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim descriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sActField, EntityManager)
                            If descriptor IsNot Nothing Then
                                blnEnable = True
                                blnReadOnly = descriptor.IsReadOnly
                            End If
                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim X1 As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(HostFramework, sActField)
                            If X1 IsNot Nothing Then
                                blnEnable = True
                                blnReadOnly = X1.IsReadOnly
                            End If
                    End Select

                    ' A found read-only field disables the control. A field that was not found
                    ' enables a bindable control without binding it.
                    If blnEnable Then
                        If blnReadOnly Then
                            cControl.Enabled = False
                        End If
                    Else
                        If sACTBindable = True Then
                            cControl.Enabled = True
                        End If
                    End If

                    ' For example, ACTField AMOUNT without ACTPropertyName on a TBL_CUSTOM form
                    ' binds Text to the AMOUNT column. Values go back to the record when the
                    ' control validates, and a control that already has a binding keeps it.
                    If sACTBindable And sACTProperty <> String.Empty And blnEnable = True Then
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New System.Windows.Forms.Binding(sACTProperty, EntityBindingSource, sActField, False, DataSourceUpdateMode.OnValidation))
                        End If
                    End If
                End If
            End If

            If cControl.HasChildren Then
                For Each oControl As Control In cControl.Controls.Cast(Of Control).ToArray()
                    BindControl(oControl)
                Next
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' A read-only field can't be bound, so its control is made read-only.
            CObj(cControl).ReadOnly = True
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Removes every binding from the control and from all controls nested in it, leaving handlers
    ''' and colors as they are.
    ''' </summary>
    Private Sub ClearBindings(ByVal cControl As Control)
        cControl.DataBindings.Clear()
        For Each oControl As Control In cControl.Controls
            ClearBindings(oControl)
        Next
    End Sub

    ''' <summary>
    ''' Undoes part of BindControl for one control and its children. It removes the field and
    ''' formula Validated handlers, hides controls whose field is found in the entity, disables
    ''' read-only ones, disables bindable ones whose field is not found, and clears data bindings.
    ''' White backgrounds of formula fields get the formula colors here as well.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try
            Dim sACTField As String = String.Empty
            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then
                sACTField = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)
                If sACTField <> String.Empty Then
                    ' RemoveHandler matches a delegate by target and method, so a new delegate
                    ' removes the one that BindControl added.
                    RemoveHandler cControl.Validated, New System.EventHandler(AddressOf cControl_Validated)
                    Select Case FieldCalculationType(sACTField)
                        Case 1 'Math Field
                            RemoveHandler cControl.Validated, New System.EventHandler(AddressOf CalculateMathFunctions)
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0 'Math Function - Result Field
                            RemoveHandler cControl.Validated, New System.EventHandler(AddressOf CalculateMathFunctions)
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                    End Select
                End If
            End If
            Dim sACTBindable As String = False
            If TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then sACTBindable = TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)
            Dim sACTProperty As String = "Text"
            If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then sACTProperty = TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)

            If sACTField IsNot Nothing Then
                If sACTField.ToString.ToUpper = "CREATEUSERNAME" Or sACTField.ToString.ToUpper = "EDITUSERNAME" Or sACTField.ToString.ToUpper = "MANAGERUSERNAME" Then sACTBindable = False
            End If
            If sACTField IsNot Nothing Then
                Dim descriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, EntityManager)
                If descriptor IsNot Nothing Then
                    cControl.Visible = False
                    If descriptor.IsReadOnly Then
                        cControl.Enabled = False
                    End If
                Else
                    If sACTField <> String.Empty Then
                        If sACTBindable = True Then cControl.Enabled = False
                    End If
                End If
                If cControl.DataBindings.Count > 0 Then cControl.DataBindings.Clear()
            End If
            If cControl.HasChildren Then
                For Each oControl As Control In cControl.Controls
                    UnBindControl(oControl)
                Next
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' A metadata error here makes the control editable again, the reverse of what
            ' BindControl does.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try
    End Sub

    ''' <summary>
    ''' Classifies a field against the entity's formulas. It returns 1 when an active formula that
    ''' runs on field change reads the field, 0 when such a formula writes it, and -1 when no
    ''' formula mentions it or its descriptor is not found. Matching is by upper-case substring, so
    ''' the alias AMT also matches a formula that reads .AMTDUE.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        Try
            ' Loaded on the first call, so BindControl can classify fields before any formula has
            ' run; the data set is cached for later calls.
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            Dim oEntityFieldDescriptorA As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)
            If oEntityFieldDescriptorA IsNot Nothing Then
                Dim result As Integer = -1
                For Each row As DataRow In oDSMathFunctions.Tables(0).Rows
                    ' Both flags must be True; every other row goes to the Else branch below.
                    If row("Active") = True And row("ActiveFieldChanged") = True Then
                        ' Without an alias, the display name and the column name are matched; with
                        ' one, the alias is also matched as .ALIAS or [ALIAS].
                        If oEntityFieldDescriptorA.Alias = Nothing Then
                            If row("Formula").ToUpper.indexof("." & oEntityFieldDescriptorA.DisplayName.ToUpper.Trim) <> (-1) Then result = 1
                            If row("Formula").ToUpper.indexof("." & oEntityFieldDescriptorA.ColumnName.ToUpper.Trim) <> (-1) Then result = 1
                            ' The result checks come after the input checks, so a field that a row
                            ' both reads and writes ends as 0 for that row. Each later matching
                            ' row overwrites the value, so the last match wins.
                            If row("Formula").ToUpper.indexof("SETVALUE(""" & oEntityFieldDescriptorA.DisplayName.ToUpper.Trim & """") <> (-1) Then result = 0
                            If row("resultfield").toupper.indexof(oEntityFieldDescriptorA.DisplayName.ToUpper.Trim) <> (-1) Then result = 0
                            If row("ResultField").ToUpper.indexof(oEntityFieldDescriptorA.ColumnName.ToUpper.Trim) <> (-1) Then result = 0
                        Else
                            If row("Formula").ToUpper.indexof("." & oEntityFieldDescriptorA.Alias.ToUpper.Trim) <> (-1) Then result = 1
                            If row("Formula").ToUpper.indexof("[" & oEntityFieldDescriptorA.Alias.ToUpper.Trim & "]") <> (-1) Then result = 1
                            If row("Formula").ToUpper.indexof("." & oEntityFieldDescriptorA.DisplayName.ToUpper.Trim) <> (-1) Then result = 1
                            If row("Formula").ToUpper.indexof("." & oEntityFieldDescriptorA.ColumnName.ToUpper.Trim) <> (-1) Then result = 1
                            If row("Formula").ToUpper.indexof("SETVALUE(""" & oEntityFieldDescriptorA.DisplayName.ToUpper.Trim & """") <> (-1) Then result = 0
                            ' Any quoted display name counts as a result when the formula calls
                            ' SETVALUE anywhere, even if the quoted name is not its argument.
                            If row("Formula").ToUpper.indexof("""" & oEntityFieldDescriptorA.DisplayName.ToUpper.Trim & """") <> (-1) And row("Formula").ToUpper.indexof("SETVALUE(") <> (-1) Then result = 0
                            If row("ResultField").ToUpper.indexof(oEntityFieldDescriptorA.Alias.ToUpper.Trim) <> (-1) Then result = 0
                            If row("ResultField").ToUpper.indexof(oEntityFieldDescriptorA.DisplayName.ToUpper.Trim) <> (-1) Then result = 0
                            If row("ResultField").ToUpper.indexof(oEntityFieldDescriptorA.ColumnName.ToUpper.Trim) <> (-1) Then result = 0
                        End If
                    Else
                        ' Rows that are inactive or don't run on field change give -9 for a
                        ' formula input or -8 for a result, but only while nothing has been found
                        ' yet. These codes match no case in BindControl or UnBindControl, and an
                        ' active match in a later row still replaces them.
                        If result = -1 Then
                            If row("Formula").ToUpper.indexof("." & oEntityFieldDescriptorA.DisplayName.ToUpper.Trim) <> (-1) Then result = -9
                            If row("ResultField").ToUpper.indexof(oEntityFieldDescriptorA.DisplayName.ToUpper.Trim) <> (-1) Then result = -8
                        End If
                    End If
                Next
                Return result
            End If
            ' Exceptions, including a failed load of the data set, also give -1.
            Return -1
        Catch ex As Exception

        End Try
        Return -1
    End Function


    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim SS As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim SS As String = "D"
    End Sub

    ''' <summary>
    ''' Handles CurrentChanged, so it runs whenever the current record changes, for example after
    ''' MoveNext, Remove or the positioning in ShowEntity; errors are logged.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged
        Try
            Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
            RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, ea)
        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Added through a CancelEventHandler. Handlers of CurrentFieldValidating get the control as
    ''' sender, and ea.Cancel is not copied back to e, so validation goes on whatever they set.
    ''' </summary>
    Public Sub cControl_Validating(ByVal sender As Object, ByVal e As EventArgs)
        Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, ea)
    End Sub

    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidated(sender, ea)
    End Sub

    ''' <summary>
    ''' The flag is ignored; both the public and the private call run the same save.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function

    ''' <summary>
    ''' Steps in order: a missing current record shows a message and reports success; a record with
    ''' none of the four attachment lists is refused; the form is validated;
    ''' CustomSubEntityBeforeSave handlers may cancel; the record is updated and CustomSubEntitySave
    ''' raised; the dirty flag is cleared. Navigation, New, the designer, both save buttons and the
    ''' Closing handler call this first, so False keeps the user where they are.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            If EntityBindingSource.Current Is Nothing Then
                MessageBox.Show("Error saving record. The EntityBindingSource current record was not found.", "Impact", MessageBoxButtons.OK)
                Return True
            End If
            ' And evaluates all four lookups. The record is refused only when all four return
            ' Nothing, so one attached list is enough.
            If EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
            ' Validate runs validation on the focused control, which writes a pending edit through
            ' its OnValidation binding and runs the field and formula handlers added in
            ' BindControl.
            If Me.Validate Then

                Dim ea2 As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, ea2)


                If ea2.Cancel = False Then
                    If Preferences_Entity IsNot Nothing Then
                        ' Update is skipped when the form's DialogResult is Cancel or when no view
                        ' preferences exist, yet the save event is still raised and the dirty flag
                        ' cleared.
                        If Not String.Equals(DialogResult, Windows.Forms.DialogResult.Cancel) Then
                            EntityBindingSource.Current.Update()
                        End If
                    End If
                    ' Uses the arguments built before validation, while BeforeSave received a
                    ' fresh set.
                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, ea)
                    isDirty(EntityBindingSource.Current) = False
                    Return True
                Else
                    isDirty(EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                ' Only top-level controls are checked for error text, and each message is followed
                ' by two line breaks.
                Dim sssw As Control
                Dim ssd As String = ""
                For Each sssw In Me.Controls
                    If Len(Me.errorProvider1.GetError(sssw)) > 0 Then
                        ssd = ssd + Me.errorProvider1.GetError(sssw) + vbCr & vbCr
                    End If
                Next sssw

                If Len(ssd) = 0 Then
                Else
                    MessageBox.Show(ssd, "List Of Errors")
                End If

                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch efme As OutOfMemoryException
            MessageBox.Show(efme.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Dim errmsg As String = ex.Message
            If ex.InnerException IsNot Nothing Then
                errmsg = errmsg & vbCr & vbCr & ex.InnerException.Message
                ' For example, an inner message that starts with Arithmetic overflow error gets a
                ' hint that the number is too large for the field.
                If ex.InnerException.Message.StartsWith("Arithmetic overflow error") Then
                    errmsg = errmsg & vbCr & vbCr & " The number may be too large to save. Please check the size of the field."
                End If
            End If
            MessageBox.Show(errmsg, "Error saving record.", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "SaveChanges")
        End Try

        ' Reached after the out-of-memory and general error messages, so any exception gives
        ' False.
        Return False
    End Function

    ''' <summary>
    ''' Sets the error text on each control whose binding member equals the given data source
    ''' property name. Every matching binding of the manager gets it, and errors are logged.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            For Each oBinding As Binding In pBindingBase.Bindings
                If oBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(oBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub


    ''' <summary>
    ''' Makes the bound controls read the current record again.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Looks for the bars among the form's top-level controls only and assigns the WithEvents
    ''' fields, which attaches the Handles clauses; a bar nested in a panel is not found.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrPanelNavBar = FindNavBar()
            usrLayoutDropdown = FindusrLayoutDropdown()
            If usrPanelNavBar IsNot Nothing Then
                usrPanelNavBar.Visible = True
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
    ''' A usrPanelNavBarV2 on the form is used as it is. Otherwise the first older usrPanelNavBar is
    ''' hidden, and a new usrPanelNavBarV2 docked at the top is added and returned. With neither,
    ''' Nothing is returned. Errors are rethrown as ACTCustomException, which NavBarAdd logs.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            For Each cControl As Control In Me.Controls
                If TypeOf cControl Is Gallanex.Common.Classes.usrPanelNavBarV2 Then
                    Return cControl
                End If
            Next
            For Each cControl As Control In Me.Controls
                If TypeOf cControl Is Gallanex.Common.Classes.usrPanelNavBar Then
                    cControl.Visible = False
                    Dim ctrl As Control
                    ctrl = New Gallanex.Common.Classes.usrPanelNavBarV2()
                    ctrl.Dock = DockStyle.Top
                    Me.Controls.Add(ctrl)
                    Return ctrl
                End If
            Next
        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindNavBar: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first top-level usrLayoutDropdownImpact, or Nothing.
    ''' </summary>
    Private Function FindusrLayoutDropdown() As Control
        Try
            For Each cControl As Control In Me.Controls
                If TypeOf cControl Is Gallanex.Common.Classes.usrLayoutDropdownImpact Then
                    Return cControl
                End If
            Next
        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindusrLayoutDropdown: " & ex.Message)
        End Try
        Return Nothing
    End Function


    Public Sub OpenImpactDesigner()
        OpenDesigner()
    End Sub


    ''' <summary>
    ''' Saves first and does nothing when the save fails. The designer dialog is opened on
    ''' CurrentLayoutFileName. Afterwards the network preferences are reloaded and backed up; the
    ''' formula data set, the descriptor and the manager are read again; and LayoutChanged rebuilds
    ''' the form from the same file name.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Cursor.Current = Cursors.WaitCursor
            If SaveChanges() Then
                NavBarRemove()
                Dim designer As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me, HostTableName, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName))
                Cursor.Current = Cursors.WaitCursor
                Try
                    designer.ShowDialog(HostApplication)
                    Try
                        Dim PreferencePath As String = Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
                        Dim PreferenceSharedPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
                        PreferencesNetwork = New Preferences_Impact(PreferencePath, PreferenceSharedPath, HostFramework.CurrentDatabase)
                        Toolkit.Backup.BackupImpactSettings(HostFramework)
                    Catch ex As Exception
                        LogError.Write(ex, "SavePreferences:BackupImpactSettings")
                    End Try
                Catch ex As System.IO.FileLoadException
                    ' The first 31 characters are compared, which is the length of that phrase.
                    If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        ' The source is looked for in the Windows .NET Framework folder of the
                        ' runtime version of the assembly that defines FileLoadException, and the
                        ' target is the Plugins folder under the startup folder. The copy happens
                        ' only when the source exists, the target does not, and the user answers
                        ' Yes.
                        Dim msdir As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        Dim appdir As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        If File.Exists(msdir) Then
                            If Not File.Exists(appdir) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    File.Copy(msdir, appdir)
                                    If File.Exists(appdir) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        LogError.Write(ex, ex.Message)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ToolKitDesigner.ShowDialog")
                End Try
                ' Disposed once the dialog has closed or failed.
                designer.Dispose()

                ' Reloaded so that FieldCalculationType and CalculateMathFunctions see formulas
                ' changed in the designer.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
                EntityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)

                ' The same file name is passed, so the setter raises no change event, but
                ' LayoutChanged still rebuilds all controls from the file.
                LayoutChanged(CurrentLayoutFileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Layout lists come from &lt;workgroup&gt;\Gallanex\Toolkit\&lt;EntityName&gt;. Open Parent is
    ''' enabled only when both ParentEntityID and ParentEntityName hold text. ParentEntityName is
    ''' read only when a ParentEntityID field exists. With no binding source, the menu state is left
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If usrLayoutDropdown IsNot Nothing Then usrLayoutDropdown.UpdateLayoutsDropDown(EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)
            ' Without the navigation bar the dropdown is still refreshed, but the parent menu is
            ' left as it is.
            If usrPanelNavBar Is Nothing Then Exit Sub

            usrPanelNavBar.UpdateNavBar(EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            If EntityBindingSource IsNot Nothing Then
                If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager) IsNot Nothing Then
                    If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
                    If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then ParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
                End If
                If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                    usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateNavBar")
        End Try
    End Sub

    ''' <summary>
    ''' Closes with OK only after a successful save; the Closing handler then takes the OK branch
    ''' and raises the close events.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() Then
                ' Setting DialogResult already closes a modal form; Close also covers the modeless
                ' ShowEntity overloads.
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            End If
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves in place; the confirmation appears only when SaveChanges returns True.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try

            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Validates first so pending edits are written. It then checks every top-level TextBoxGallanex
    ''' after taking it off the ignore list; nested text boxes are not checked, and errors for each
    ''' control are ignored.
    ''' </summary>
    Private Sub BtnSpellClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSpellClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Me.FindForm.Validate()
            For Each cControl As Control In Me.Controls
                If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                    Try
                        Dim oSpell As DevExpress.XtraSpellChecker.ISpellChecker = SpellChecker1
                        oSpell.UnregisterIgnoreList(cControl)
                        SpellChecker1.Check(cControl)
                    Catch ex As Exception

                    End Try
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BtnSpellClick_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Navigation saves the current record first and moves only when that succeeds, so a refused
    ''' save keeps the position; UpdateNavBar then sets the parent menu for the new record.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Cursor.Current = Cursors.WaitCursor
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Cursor.Current = Cursors.WaitCursor
        Try
            ' SaveChanges(True) runs the same save as the other navigation buttons.
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Cursor.Current = Cursors.WaitCursor
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Cursor.Current = Cursors.WaitCursor
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The removed record is kept, so the Delete event receives it. After Remove the binding source
    ''' has already moved, so Update receives the record that became current. When no record is
    ''' left, the form closes.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            Dim Result As System.Windows.Forms.DialogResult = MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Result = Windows.Forms.DialogResult.Yes Then
                Dim deletedItem As Object = EntityBindingSource.Current
                ' Removing the current item moves the binding source, so CurrentSubItemChanged is
                ' raised before CustomSubEntityDelete.
                EntityBindingSource.Remove(deletedItem)
                Dim ea As New Gallanex.Common.Classes.CustomEntityItemEventArgs(deletedItem, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(deletedItem, ea)
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    ' Marks that the list behind the form changed through this removal.
                    NeedToRefreshList = True
                Else
                    Close()

                End If
            End If
        Catch epde As Act.Framework.PermissionDeniedException
            MessageBox.Show(epde.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current record, then keeps its contact, company, group and opportunity lists
    ''' before AddNew, because AddNew makes the new record current. SubEntityItemAddDefaultValues
    ''' fills the new record, using those lists and the form's context. Its index is then found by
    ''' ID in the data source and made current; for example, appended as the sixth item it gets
    ''' index 5.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            If SaveChanges() Then
                Dim CList As Act.Framework.Contacts.ContactList = EntityBindingSource.Current.getContacts(Nothing)
                Dim cList2 As Act.Framework.Companies.CompanyList = EntityBindingSource.Current.getCompanies(Nothing)
                Dim cList3 As Act.Framework.Groups.GroupList = EntityBindingSource.Current.getGroups(Nothing)
                Dim cList4 As Act.Framework.Opportunities.OpportunityList = EntityBindingSource.Current.getOpportunities(Nothing)
                Dim newEntity As CustomSubEntityGallanex = CType(EntityBindingSource.AddNew, CustomSubEntityGallanex)
                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, EntityName, EntityManager, EntityBindingSource, ParentEntityManager, ParentEntityItem, Nothing, CList, cList2, cList3, cList4, Preferences_Entity, PreferencesNetwork, CurrentLayoutFileName, String.Empty, String.Empty, newEntity)
                ' Count minus one is the last index, so the loop covers every item of the data
                ' source, which is indexed late bound.
                Dim cnt As Integer = EntityBindingSource.DataSource.Count - 1
                For I As Integer = 0 To cnt
                    Dim id1 As Guid = newEntity.ID
                    Dim id2 As Guid = EntityBindingSource.DataSource(I).ID
                    If id1 = id2 Then
                        Try
                            EntityBindingSource.Position = I
                            EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                UpdateNavBar()
                ' Raised only when the save succeeded and the new record was added.
                Dim ea2 As New Gallanex.Common.Classes.CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityNew(EntityBindingSource.Current, ea2)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
        Exit Sub
    End Sub


    ''' <summary>
    ''' Validate writes pending edits, RefreshAll refreshes the custom table controls, every formula
    ''' row runs, and the record is saved; the bar is updated only after a successful save.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            Cursor.Current = Cursors.WaitCursor

            If Me.Validate Then
                RefreshAll()
                CalculateMathFunctions(MathMode.All)
                If SaveChanges() Then UpdateNavBar()
            End If
            Cursor.Current = Cursors.Default
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Asks with No as the default. Yes sets Cancel and closes, which runs both Closing handlers,
    ''' so the user may be asked again about saving or cancelling.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            Dim strTmp As String = "Are you sure you want to cancel all changes?"
            Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(strTmp, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result = Windows.Forms.DialogResult.Yes Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()


            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the client area to a preview. QuickPrintLandscape is written as TRUE when missing and
    ''' decides the orientation, and the margins are 30 hundredths of an inch on each side. The
    ''' navigation bar and designer toolbar are hidden and the background made white. DoEvents lets
    ''' the form repaint before the capture, and Finally restores the bar, the toolbar and the color
    ''' even when printing fails.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Dim clr As Color = BackColor()
        Try
            Dim pb As Boolean = False

            Try
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                pb = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch
            End Try
            Dim DocMargin As New Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = DocMargin
            PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = pb


            usrPanelNavBar.Visible = False
            usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            BackColor = Color.White
            Application.DoEvents()
            PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        Finally
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
            usrPanelNavBar.Visible = True
            BackColor = clr
        End Try
    End Sub

    ''' <summary>
    ''' Validates first, then opens the print dialog for the current record with the entity's
    ''' manager, the parent item and the current contact, company and group; no recipients are
    ''' passed.
    ''' </summary>
    Private Sub usrBtnPrint_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            If Me.Validate Then
                Dim recipientContactList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim recipientEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                Dim package As Gallanex.Common.DocEngine.frmDialogPrintEntity = New Gallanex.Common.DocEngine.frmDialogPrintEntity(CType(HostApplication, Act.UI.ActApplication), HostFramework, EntityViewMode, EntityTabMode, ACTData.ACTTableName.TBL_CUSTOM, "", Nothing, EntityBindingSource.Current, EntityManager, ParentEntityItem, ParentEntityManager, recipientContactList, recipientEntityManager, Nothing, Nothing, CurrentContact, CurrentCompany, CurrentGroup, PreferencesNetwork, Preferences_Entity, 0, 0, 0)

                package.ShowDialog()
                package.Dispose()

            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' ParentEntityID must hold GUID text and ParentEntityName an entity name. The parent's manager
    ''' is found by the name and the item by the GUID, and the item opens in its own editor. Text
    ''' that is not a GUID makes New Guid throw, and that error is logged. Both values are required,
    ''' as in the menu state that UpdateNavBar sets.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then ParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                ParentEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ParentEntityName)
                Dim ParentEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityID), ParentEntityManager)
                ' Opens the parent with the same view and tab modes; a GUID that finds no record
                ' opens nothing.
                If ParentEntityItem IsNot Nothing Then CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, ParentEntityItem, Nothing, ParentEntityManager)
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    Private Sub usrBtnDesigner_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' Schedules a Call activity for the contacts attached to the current record, which is reached
    ''' late bound.
    ''' </summary>
    Private Sub usrBtnActivity_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnActivityClick
        Try
            Dim actType As ACT.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType("Call")
            Activities.CreateActivity(HostApplication, HostFramework, actType, EntityBindingSource.Current.GetContacts(Nothing))
        Catch ex As Exception
            LogError.Write(ex, "usrBtnActivity_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Attached contacts are passed only when the data source is a custom entity list; a contact
    ''' list source, or no binding source at all, gives a note without them.
    ''' </summary>
    Private Sub usrBtnNote_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try
            If EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote()
            Else
                If TypeOf EntityBindingSource.DataSource Is Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) Then
                    HostApplication.UINoteManager.InsertNote(EntityBindingSource.Current.GetContacts(Nothing))
                Else
                    HostApplication.UINoteManager.InsertNote()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The history dialog is owned by this form and shows all system history types for the record's
    ''' contacts and opportunities.
    ''' </summary>
    Private Sub usrBtnHistory_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnHistoryClick
        Try
            Dim HistorySubject As Act.Framework.Histories.HistoryType = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All)
            Dim dlg As New Gallanex.Common.Views.frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, PreferencesNetwork, HistorySubject, EntityBindingSource.Current.GetContacts(Nothing), EntityBindingSource.Current.GetOpportunities(Nothing), CType(Nothing, Act.Framework.Histories.History), "")
            dlg.ShowDialog(Me)
        Catch ex As Exception
            LogError.Write(ex, "usrBtnHistory_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Only the file name is stored in the ListView preference. The full path is rebuilt from the
    ''' workgroup folder, for example &lt;workgroup&gt;\Gallanex\Toolkit\INVOICE\Detail.&lt;ext&gt;.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        LayoutChanged(HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
        ' The name is stored even when LayoutChanged found no file.
        PreferencesNetwork.CurrentDetailsLayoutFileName(EntityName, "ListView") = LayoutFileName
    End Sub

    ''' <summary>
    ''' Same path as the navigation bar's dropdown handler above, so both write the same preference.
    ''' </summary>
    Private Sub usrLayoutDropdown_LayoutDropDownChanged(LayoutFileName As String) Handles usrLayoutDropdown.LayoutDropDownChanged
        LayoutChanged(HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
        PreferencesNetwork.CurrentDetailsLayoutFileName(EntityName, "ListView") = LayoutFileName
    End Sub

    ''' <summary>
    ''' The file is checked, possibly through the designer, before anything is torn down, so a
    ''' missing file leaves the current controls in place. Otherwise bindings and handlers are
    ''' removed, every control is disposed, the binding flag is cleared, and the form is rebuilt
    ''' from the new layout with its bars. The saved bounds for the new layout are applied even when
    ''' the file was missing.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                Cursor.Current = Windows.Forms.Cursors.WaitCursor
                CurrentLayoutFileName = LayoutFileNameAndPath
                UnBindControls()
                ' Disposing a control removes it from Controls, so the loop runs from the last
                ' index down; counting up would skip every second control.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next
                Me.Controls.Clear()
                BindingsControlsCompleted = False
                PopulateControls()
                NavBarAdd()
                UpdateNavBar()
                Cursor.Current = Cursors.Default
            End If
            ResetLocation()

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes each control of type AttachedToCustomTable at any depth.
    ''' </summary>
    Public Sub RefreshAll()
        Try
            For Each cControl As Control In Me.Controls
                RefreshControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshAll")
        End Try
    End Sub


    Private Sub RefreshControl(ByVal cControl As Control)
        Try
            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToCustomTable Then CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToCustomTable).RefreshUI()
            If cControl.HasChildren Then
                For Each oControl As Control In cControl.Controls
                    RefreshControl(oControl)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshControl")
        End Try
    End Sub

    ''' <summary>
    ''' Cache of the entity's formula rows, loaded on first use by FieldCalculationType or
    ''' CalculateMathFunctions and reloaded after the designer closes.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing

    ''' <summary>
    ''' Runs the formulas for the current record in the given mode, loading the data set first if
    ''' needed. All passes every row of the first table to CalculateMathRow in turn. When the error
    ''' message says that an assembly or file could not be loaded, an error dialog is shown; OK on
    ''' it sets the MathFormula.Language view preference to C#.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try

            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)

                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.All
                    For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, oRow, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)

            Dim oform As frmErrorVB
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                oform = New Gallanex.Common.Utilities.frmErrorVB(ex, "RunMath_Contact")
                If oform.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    ' The language preference is written only on OK; the error has been logged
                    ' either way.
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Event handler version, wired to Validated and EditValueChanged in BindControl. The sender's
    ''' ACTField is looked up first as an alias, then by any name, and the descriptor, possibly
    ''' Nothing, goes to the value-changed routine. The data set is used as it is, because
    ''' BindControl has already called FieldCalculationType, which loads it, before adding this
    ''' handler.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sActField As String = String.Empty
            ' A sender without an ACTField property, or with Nothing in it, is ignored.
            If TypeDescriptor.GetProperties(sender).Item("ACTField") Is Nothing Then Exit Try
            sActField = TypeDescriptor.GetProperties(sender).Item("ACTField").GetValue(sender)
            If sActField Is Nothing Then Exit Try


            Dim FieldDescriptor As Object = CustomSubEntity.GetFieldDescriptorByAlias(sActField, EntityManager)
            If FieldDescriptor Is Nothing Then FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sActField, EntityManager)

            Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, FieldDescriptor, ACTData.ACTTableName.TBL_CUSTOM, Me)
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            Dim oform As frmErrorVB
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                oform = New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If oform.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Spell-checks each top-level TextBoxGallanex, ignoring errors for each control.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim cControl As Control
        For Each cControl In Me.Controls
            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                Try
                    SpellChecker1.Check(cControl)
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub
End Class
