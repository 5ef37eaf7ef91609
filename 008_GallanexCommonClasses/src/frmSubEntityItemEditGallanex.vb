' Edits the records of a custom sub-entity in a form whose controls come from a layout file rather
' than from fixed designer code. The constructor stores the host objects, completes the
' preferences and sets up the spell checker. PopulateControls then loads the layout, and
' SetBinding walks every control, binding each one that names a field through its ACTField
' property to the shared BindingSource. A navigation bar found in that layout drives save, move,
' new, delete, print, designer and open-parent actions; each move or new first goes through
' SaveChanges, which validates, raises a cancellable before-save event and updates the current
' record. Math formulas kept in a preference DataSet are recalculated when the form opens, when it
' closes and when a formula field is validated. The two Closing handlers cooperate through
' DialogResult, and window geometry is stored per form name and entity name.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports ACT.Framework.Companies
Imports ACT.Framework.Groups
Imports ACT.Framework.Opportunities
Imports ACT.Framework.Activities
Imports Act.Framework.CustomEntities

Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker

Imports Janus.Windows.GridEX

Imports System.Text.RegularExpressions
Imports System.IO
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.DocEngine
Imports Gallanex.UI.Designer


''' <summary>
''' Each instance edits one binding source for one entity, and several instances can be open at
''' once, so every Shared member below (the events and Activity) is common to all of them while the
''' other fields belong to one form.
''' </summary>
Public Class frmSubEntityItemEditGallanex
    Inherits CustomControls.FormGallanex

#Region " Windows Designer Generated Code "

    ''' <summary>
    ''' Folder under the application startup path that holds the spell-check dictionaries; the
    ''' constructor loads the shared dictionary storage from it.
    ''' </summary>
    Dim DictionaryPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Dictionaries\"
    Protected WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker = New DevExpress.XtraSpellChecker.SpellChecker()
    ''' <summary>
    ''' Created in the constructor only outside design mode and registered with the form's
    ''' components container, so it is disposed together with the form.
    ''' </summary>
    Protected WithEvents SharedDictionaryStorage1 As DevExpress.XtraSpellChecker.SharedDictionaryStorage
    Protected SpellOptions1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
#End Region

    ''' <summary>
    ''' Handler shape for record-level events. The args carry the current record, the parent record,
    ''' the entity name, the manager and the binding source, and some calls add the per-entity
    ''' preferences.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Chooses what CalculateMathFunctions runs: FieldChanged, FormOpen and FormClose each call the
    ''' matching Math routine for the current record, while All applies every formula row one by
    ''' one.
    ''' </summary>
    Public Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum

    ''' <summary>
    ''' Because these events are Shared, a handler attached once hears them from every open
    ''' instance. The sender differs by event: the record for new, save, delete, cancel, before-save
    ''' and current-changed; the dirty object for IsDirty; the edited control for the field
    ''' validation events.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised by SaveChanges before the record is updated; a handler that sets Cancel on the args
    ''' stops the save, marks the form dirty and makes SaveChanges return False.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidated As CustomSubEntityEventHandler


    ''' <summary>
    ''' Raised with plain EventArgs just before the matching EventFormOpen or EventFormClose, whose
    ''' args also carry the record and preferences.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler


    ''' <summary>
    ''' Fallback for EntityName, used only when no entity manager is set and HostTableName is not
    ''' one of the four built-in tables.
    ''' </summary>
    Private _EntityName As String = String.Empty

    Friend _HostFramework As ActFramework
    Friend _HostApplication As Object
    ''' <summary>
    ''' Decides which field-descriptor lookup BindControl uses for read-only checks, and which fixed
    ''' name EntityName returns when no manager is set.
    ''' </summary>
    Friend HostTableName As ACTTableName

    ''' <summary>
    ''' Per-entity view preferences, used for the stored window geometry and passed to open, close
    ''' and print; the constructor creates one when the caller passes Nothing.
    ''' </summary>
    Friend Preferences_Entity As Preferences_View
    ''' <summary>
    ''' Shared preferences: ConfirmCancel, QuickPrintLandscape, the formula field colours and the
    ''' math formula DataSet are all read from here, so it must be set before controls are bound.
    ''' </summary>
    Friend PreferencesNetwork As Preferences_Impact

    ''' <summary>
    ''' Shows the hover tips built in Tooltip_MouseHover at the cursor position.
    ''' </summary>
    Private janusSuperTip1 As Janus.Windows.Common.JanusSuperTip = New Janus.Windows.Common.JanusSuperTip()
    ''' <summary>
    ''' WithEvents, so every Handles usrPanelNavBar clause below follows whatever bar NavBarAdd
    ''' assigns; after a layout change the button handlers move to the new bar without further code.
    ''' </summary>
    Private WithEvents usrPanelNavBar As Gallanex.Common.Classes.usrPanelNavBarV2
    ''' <summary>
    ''' WithEvents, so the DataError, DataMemberChanged and CurrentChanged handlers below are
    ''' attached to whichever binding source is stored and detached when it is replaced or cleared.
    ''' </summary>
    Private WithEvents _EntityBindingSource As System.Windows.Forms.BindingSource

    ''' <summary>
    ''' View and tab modes are not used by the form itself; they are passed on when new records get
    ''' defaults, when printing and when a parent record is opened.
    ''' </summary>
    Friend _EntityViewMode As EntityViewMode = EntityViewMode.None
    Friend _EntityTabMode As EntityTabMode = EntityTabMode._Default_

    ''' <summary>
    ''' When set, its entity name becomes EntityName, which in turn keys the layout folder, the icon
    ''' file, the preference keys and the math DataSet.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Only stored by the constructor and returned by GetEntityGridEx.
    ''' </summary>
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' Passed into bound controls, event args and new-record defaults; the open-parent button does
    ''' not use these but reads the parent from the record's own fields.
    ''' </summary>
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing

    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False

    ''' <summary>
    ''' Guard that makes SetBinding walk the controls only once per layout; LayoutChanged clears it
    ''' before rebuilding so the new controls get bound.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean

    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Copied from the record's IsNew flag by ShowEntityDialog and exposed through GetIsNew.
    ''' </summary>
    Friend _isNew As Boolean = False 'publish this to the hostapp

    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    ''' <summary>
    ''' Shared by all instances: setting Activity through one form changes the value every other
    ''' form sees.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity


#Region " Properties "

    ''' <summary>
    ''' When True, which is the default, the Load handler restores the stored window geometry; the
    ''' Closing handler writes geometry whatever this is set to.
    ''' </summary>
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Formula DataSet for this entity, loaded on first use by FieldCalculationType or
    ''' CalculateMathFunctions and reloaded after the designer closes. Its first table's rows supply
    ''' the Active, ActiveFieldChanged, Formula and ResultField columns read below.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing

#End Region

#Region " Methods "

    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            _Activity = Value

            If _Activity IsNot Nothing Then

            End If
        End Set
    End Property
    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal Value As Boolean)
            _RememberLastPosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the manager directly, so it needs an entity manager to be set, and returns the name in
    ''' proper case for display, unlike the EntityName property.
    ''' </summary>
    Public Function GetEntityName() As String
        Return Gallanex.Common.Utilities.Strings.ProperCase(Me.EntityManager.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' Casts the binding source's current item; an empty list gives Nothing.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function

    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function

    ''' <summary>
    ''' Since the field is WithEvents, clearing it also detaches the binding source handlers; the
    ''' methods that read EntityBindingSource.Current need a source, so they must not run after this
    ''' call.
    ''' </summary>
    Public Sub ClearEntityBindingSource()
        EntityBindingSource = Nothing
    End Sub

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function
    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

    Public Function GetHostFramework() As ActFramework
        Return Me.HostFramework
    End Function
    ''' <summary>
    ''' The host is stored as Object; this getter and the dialog owner in ShowEntityDialog both cast
    ''' it, so those two paths need a host of the matching type.
    ''' </summary>
    Public Function GetHostApplication() As Act.UI.ActApplication
        Return CType(Me.HostApplication, Act.UI.ActApplication)
    End Function

    Public Property HostApplication() As Object
        Get
            Return Me._HostApplication
        End Get
        Set(ByVal Value As Object)
            Me._HostApplication = Value
        End Set
    End Property

    Public Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            Me._HostFramework = Value
        End Set
    End Property

    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function

    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler

#End Region

#Region " Properties "

    Public Property EntityViewMode() As EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As EntityViewMode)
            _EntityViewMode = Value
        End Set
    End Property
    Friend Property EntityTabMode() As EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property

    ''' <summary>
    ''' The parameter is only the sender handed to CustomSubEntityIsDirty and the getter ignores it.
    ''' Setting True raises that event with the current record; every set also goes to
    ''' usrPanelNavBarV2.isDirty, which is reached through the type rather than this form's bar, so
    ''' all bars share it.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
            If Value = True Then

                Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityIsDirty(cObject, args)

            End If
            usrPanelNavBarV2.isDirty = Value
        End Set
    End Property

    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(ByVal Value As Boolean)
            _NeedToRefreshList = Value
        End Set
    End Property

    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = Value
        End Set
    End Property

    ''' <summary>
    ''' Resolution order: the manager's entity name when a manager is set; otherwise a fixed
    ''' upper-case name for the contact, company, group and opportunity tables; otherwise the stored
    ''' _EntityName. Example: no manager and HostTableName TBL_COMPANY give COMPANY, even if the
    ''' setter was given another value.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If Me.EntityManager IsNot Nothing Then
                Return Me.EntityManager.ManagedEntity.Name
            Else
                Select Case HostTableName
                    Case ACTData.ACTTableName.TBL_CONTACT : Return "CONTACT"
                    Case ACTData.ACTTableName.TBL_COMPANY : Return "COMPANY"
                    Case ACTData.ACTTableName.TBL_GROUP : Return "GROUP"
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY : Return "OPPORTUNITY"
                End Select
                Return Me._EntityName
            End If
        End Get
        Set(ByVal Value As String)
            Me._EntityName = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike EntityName, skips the built-in table names and falls straight back to _EntityName
    ''' when there is no manager.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Me.EntityManager IsNot Nothing Then
                Return Me.EntityManager.ManagedEntity.DisplayName
            Else
                Return Me._EntityName
            End If
        End Get
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property
    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property

    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _ParentEntityItem = Value
        End Set
    End Property
    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = Value
        End Set
    End Property

    Private Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal Value As String)
            _ACTTable = Value
        End Set
    End Property
    ''' <summary>
    ''' Full path of the layout file being shown. It is assigned only after CurrentLayoutFileExists
    ''' confirms the file, so it stays empty when the constructor's path could neither be found nor
    ''' created.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty

#End Region

#Region " JanusSuperTip "

    ''' <summary>
    ''' Changes the stored path without reloading controls; LayoutChanged is the call that also
    ''' rebuilds the form.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the file is present. Otherwise it builds a DesignerShell for this form and
    ''' entity and checks again, so a True result may mean the file appeared only during this call.
    ''' Any exception is logged and gives False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If System.IO.File.Exists(CurrentLayoutFileName) Then
                Return True
            Else
                If Not System.IO.File.Exists(CurrentLayoutFileName) Then
                    'create the designer file.
                    Dim designer As New DesignerShell(CurrentLayoutFileName,
                                                     Me.FindForm, Me.EntityName,
                                                     Me.HostFramework,
                                                     CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName), True, True)
                End If
                If System.IO.File.Exists(CurrentLayoutFileName) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Adds the hover handler to the control and, by calling itself, to each existing child at any
    ''' depth. Every recursive call also ends in MyBase.OnControlAdded, so ControlAdded subscribers
    ''' of this form hear about nested controls too. A control added later inside a container
    ''' already on the form is not seen here.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren Then
            Dim c As Control
            For Each c In e.Control.Controls
                OnControlAdded(New ControlEventArgs(c))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub
    ''' <summary>
    ''' Uses late binding to read tooltip and actfield from the hovered control, else its parent,
    ''' else its grandparent, keeping the first read that does not throw. Late binding ignores case,
    ''' so these match properties such as ToolTip or ACTField. When actfield is empty the header
    ''' falls back to the control's name.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim mySuperTip As New Janus.Windows.Common.SuperTipSettings
            Try
                mySuperTip.Text = CType(sender.tooltip, String)
            Catch ex As Exception
                Try
                    mySuperTip.Text = CType(sender.parent.tooltip, String)
                Catch exp As Exception
                    Try
                        mySuperTip.Text = CType(sender.parent.parent.tooltip, String)
                    Catch
                    End Try
                End Try
            End Try
            Try
                mySuperTip.HeaderText = CType(sender.actfield, String)
                If mySuperTip.HeaderText = String.Empty Then
                    Try
                        mySuperTip.HeaderText = CType(sender.name, String)
                    Catch
                    End Try
                End If
            Catch ex As Exception
                Try
                    mySuperTip.HeaderText = CType(sender.parent.actfield, String)
                Catch exp As Exception
                    Try
                        mySuperTip.HeaderText = CType(sender.parent.parent.actfield, String)
                    Catch ex4 As Exception
                    End Try
                End Try
            End Try
            ' A tip is shown only when text was found, for 5000 milliseconds at the cursor; a
            ' header on its own is never shown.
            If mySuperTip.Text <> String.Empty Then
                mySuperTip.WordWrap = True
                mySuperTip.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Office2007
                Me.janusSuperTip1.Show(mySuperTip, Cursor.Position, 5000)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Order matters here: the manager is stored before EntityDescriptor because EntityName comes
    ''' from it, the layout path is checked afterwards because a missing file is created from the
    ''' entity, and preferences are completed before PopulateControls, whose binding reads formula
    ''' colours and the math DataSet from PreferencesNetwork. Errors in the first block reach the
    ''' caller, while spell checker, compiler and icon errors are only logged.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object,
                            ByVal HostFramework As ActFramework,
                            ByVal HostTableName As ACTTableName,
                            ByVal EntityViewMode As EntityViewMode,
                            ByVal EntityTabMode As EntityTabMode,
                            ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                            ByVal cBindingSource As BindingSource,
                            ByVal cSubEntityItem As CustomSubEntityGallanex,
                            ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                            ByVal cParentEntityItem As CustomSubEntityGallanex,
                            ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX,
                            ByVal Preferences_Entity As Preferences_View,
                            ByVal Preferences As Preferences_Impact,
                            ByVal CurrentLayoutFileName As String)
        MyBase.New()
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            Me.EntityBindingSource = cBindingSource
            Me.EntityManager = cEntityManager
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName)
            Me.EntityGridEx = cEntityGridEx

            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences

            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode

            'the designer file name is stored on the Preference Object
            If CurrentLayoutFileExists(CurrentLayoutFileName) = True Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If
            ' Ties the error provider to the same data source and member, so it can show errors
            ' the data source reports beside bound controls; SaveChanges reads these texts back
            ' when validation fails.
            If Me.EntityBindingSource IsNot Nothing Then
                Me.errorProvider1.DataSource = EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            ' Per-user working folder under the Documents folder; it is used only when default
            ' preference objects are created below.
            Dim WorkingFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"

            ' The workgroup path is the root for the shared preference folder, the layout folders
            ' and the entity icon file.
            Dim BasePath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            ' A shared preference folder that no longer exists is redirected to the workgroup's
            ' Gallanex\Toolkit folder. This runs before a default Preferences_Impact is created, so
            ' a newly created one is not checked.
            If PreferencesNetwork IsNot Nothing AndAlso Directory.Exists(PreferencesNetwork.PreferenceFolderShared) = False Then
                PreferencesNetwork.PreferenceFolderShared = BasePath & "\Gallanex\Toolkit\"
            End If
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(WorkingFolder, BasePath, HostFramework.CurrentDatabase)
            End If

            ' The per-entity preferences take PreferencesNetwork.SharedPreferences, so the default
            ' network preferences must exist first, which the step above makes sure of.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(WorkingFolder, BasePath, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, String.Empty)

        Catch EX As Exception
            ' Rethrown unchanged, so a failure while storing the host objects or creating
            ' preferences makes the constructor itself fail.
            Throw
        End Try
        'DevExpress controls
        Try
            ' DesignMode is still False inside a constructor because the form has no site yet, so
            ' this block also runs when the form is built by a designer.
            If Not Me.DesignMode Then
                Me.SharedDictionaryStorage1 = New DevExpress.XtraSpellChecker.SharedDictionaryStorage(Me.components)
                Dim DictionaryCollection As DictionaryCollection = Me.SharedDictionaryStorage1.Dictionaries
                Spelling.PopulateDefaultDictionary(DictionaryPath)
                Spelling.PopulateDictionaries(DictionaryPath, DictionaryCollection)

                ' Checks use the thread's current culture, underline errors as the user types, and
                ' show a Word-style dialog when a check is started from the spell button.
                Me.SpellChecker1.Culture = System.Globalization.CultureInfo.CurrentCulture
                Me.SpellChecker1.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
                Me.SpellChecker1.SpellCheckMode = SpellCheckMode.AsYouType

                ' These calls register TextBoxGallanex with the checker's shared Default managers,
                ' so the registration applies to the whole process and is repeated for every form
                ' constructed. Without it the as-you-type check does not recognise the custom text
                ' box.
                DevExpress.XtraSpellChecker.Native.SpellCheckTextControllersManager.Default.RegisterClass(GetType(CustomControls.TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.SimpleTextBoxTextController))
                DevExpress.XtraSpellChecker.Native.SpellCheckTextBoxBaseFinderManager.Default.RegisterClass(GetType(CustomControls.TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.TextBoxFinder))

            End If
        Catch EX As Exception
            LogError.Write(EX, "frmSubEntityItemEditGallanex:Load.SpellCheker")
        End Try

        ' Layout is suspended while the layout file adds controls and the nav bar is found or
        ' created, so the form lays out once at ResumeLayout. PopulateControls already calls
        ' UpdateNavBar, but on first load the bar field is still Nothing at that point, so the
        ' call here after NavBarAdd is the one that fills the bar.
        Me.SuspendLayout()
        Me.PopulateControls()
        Me.NavBarAdd()
        Me.UpdateNavBar()
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.ResumeLayout()

        Try
            ' Built after the controls exist because it receives FindForm; if construction fails,
            ' Compiler stays Nothing.
            Me.Compiler = New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try
        'Only Show The correct icon when the entity icon has custom image path.
        'if it is a plugin, then the system icon is shown.
        Try
            ' Example: for entity ORDERS the icon is read from
            ' <workgroup>\Gallanex\Toolkit\ORDERS.jpg. Without that file the form keeps the icon
            ' from its resources.
            Dim iconFileNameAndPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & ".jpg"
            ' The bitmap is read inside Using so the file is closed right after reading; the icon
            ' is converted before the bitmap is disposed.
            If File.Exists(iconFileNameAndPath) Then
                Dim bmp As Bitmap = Nothing
                Using fs As New System.IO.FileStream(iconFileNameAndPath, IO.FileMode.Open)
                    bmp = CType(Bitmap.FromStream(fs), Bitmap)
                End Using
                Me.Icon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(bmp)
                bmp.Dispose()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Icon.FromHandle")
        End Try
    End Sub
    Private Compiler As Gallanex.Common.Utilities.CompilerDynamicVB
    ''' <summary>
    ''' Public entry whose string is ignored. Because SetBinding is guarded by
    ''' BindingsControlsCompleted, calling this again after the first load reloads the layout but
    ''' does not bind new controls.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Applies the layout file through FormLayoutSync, which receives this form and the path, then
    ''' binds and refreshes the bar when a binding source exists. When the file is missing the user
    ''' is told and the current controls stay. The caption comes from the manager in both cases, so
    ''' a missing manager ends here in the logged exception.
    ''' </summary>
    Private Sub PopulateControls()
        Try

            If CurrentLayoutFileExists(Me.CurrentLayoutFileName) Then
                'show the layout files custom layout
                Dim formLayoutSync As New Gallanex.UI.Designer.FormLayoutSync(Me, Me.CurrentLayoutFileName, True)

                'clean up the mess
                formLayoutSync = Nothing

                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

                Me.AutoScroll = True

                Me.ControlBox = True


                If EntityBindingSource IsNot Nothing Then
                    Me.SetBinding()
                    Me.UpdateNavBar()
                End If

            Else


                ' An empty path and a missing file get different messages so the user can tell
                ' whether a file name was passed at all.
                If Me.CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & Me.CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            Me.Text = Me.EntityManager.ManagedEntity.DisplayName

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    ''' <summary>
    ''' Modeless counterpart of ShowEntityDialog: the open events and the form-open math run before
    ''' the window is shown, so handlers and formulas see the current record but no visible form
    ''' yet. Every path ends by returning DialogResult.Cancel, so the result says nothing about what
    ''' the user did.
    ''' </summary>
    Public Function ShowEntity() As Object
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs())

        Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Me.Preferences_Entity)
        RaiseEvent EventFormOpen(Me, args)
        CalculateMathFunctions(MathMode.FormOpen)

        Try

            ' A minimized window is restored first so that BringToFront and Activate act on a
            ' visible window.
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
            Me.BringToFront()
            Me.Activate()
            Me.Show()
        Catch ex As FormatException
            If MessageBox.Show(ex.Message & vbCr & vbCr & _
                             "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                             "Load the form without data?", "Impact Suite", _
                             MessageBoxButtons.YesNo, MessageBoxIcon.Stop, _
                             MessageBoxDefaultButton.Button1) = _
                             Windows.Forms.DialogResult.Yes Then


                Dim control As Windows.Forms.Control
                For Each control In Me.Controls
                    control.DataBindings.Clear()
                Next
                Try
                    Me.Show()
                Catch exp As Exception
                    LogError.Write(exp, "ShowEntity:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                             "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", _
                             MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Positions the binding source on the given contact, then shows the form modally. A missing
    ''' list returns Abort without showing anything, and a Nothing contact skips positioning and
    ''' shows whatever item is current.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal Contact As Contact, ByVal ContactList As ContactList) As DialogResult
        'This method is used by eventspecific.vb
        Try
            If Contact IsNot Nothing Then
                If ContactList IsNot Nothing Then
                    ' The list becomes the data source only when none is set yet, so an existing
                    ' source keeps its items and only the index below is applied to it.
                    If Me.EntityBindingSource.DataSource Is Nothing Then
                        Me.EntityBindingSource.DataSource = ContactList
                    End If
                Else
                    LogError.Write(New Exception("Error: ContactList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                Me._isNew = Contact.IsNew
                ' Example: a contact whose ID is third in ContactList gives Position 2.
                ' ResetCurrentItem then makes bound controls read the item again even if the
                ' position did not change.
                Me.EntityBindingSource.Position = ContactList.IndexOfKey(Contact.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs())

            Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, args)
            CalculateMathFunctions(MathMode.FormOpen)


            ' With a host application the dialog is owned by it, which needs the host to be a
            ' Form; when the cast fails, the general handler below returns Cancel.
            If Me.HostApplication Is Nothing = False Then
                Return Me.ShowDialog(CType(Me.HostApplication, System.Windows.Forms.Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch ex As FormatException
            ' If the user agrees, the direct child controls lose their bindings and the dialog is
            ' shown again; Cancel is returned however that second dialog closes.
            If MessageBox.Show(ex.Message & vbCr & vbCr &
                              "You can make changes in the designer to correct this issue." & vbCr & vbCr &
                              "Load the form without data?", "Impact Suite",
                              MessageBoxButtons.YesNo, MessageBoxIcon.Stop,
                              MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim control As Windows.Forms.Control
                For Each control In Me.Controls
                    control.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch exp As Exception
                    LogError.Write(exp, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr &
                             "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite",
                             MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function

    Private Sub EntityBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sc As String = ""
    End Sub
    ''' <summary>
    ''' Same flow as the contact overload, except that the list also replaces the data source when
    ''' the current source has no items. Example: a form built with an empty binding source and
    ''' called with a list of five items takes those five items and moves to the given item's index.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult
        Try
            AddHandler EntityBindingSource.CurrentChanged, AddressOf EntityBindingSource_CurrentChanged

            If SubEntityItem IsNot Nothing Then
                If SubEntityList IsNot Nothing Then
                    If Me.EntityBindingSource.DataSource Is Nothing Then
                        Me.EntityBindingSource.DataSource = SubEntityList
                    ElseIf EntityBindingSource.Count = 0 Then
                        Me.EntityBindingSource.DataSource = SubEntityList
                    End If
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                Me._isNew = SubEntityItem.IsNew
                ' The index comes from the list passed in, not from the binding source, so both
                ' must hold the items in the same order when an existing source was kept.
                Me.EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs())
            Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, args)
            CalculateMathFunctions(MathMode.FormOpen)


            If Me.HostApplication Is Nothing = False Then
                Return Me.ShowDialog(CType(Me.HostApplication, System.Windows.Forms.Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch ex As FormatException
            If MessageBox.Show(ex.Message & vbCr & vbCr & _
                              "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                              "Load the form without data?", "Impact Suite", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Stop, _
                              MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim control As Windows.Forms.Control
                For Each control In Me.Controls
                    control.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch exp As Exception
                    LogError.Write(exp, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                             "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", _
                             MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try


        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Restores the geometry written by the Closing handler, keyed by form name and EntityName. A
    ''' stored X value shows that geometry exists, and a Maximized value of TRUE wins over the
    ''' rectangle. Otherwise bounds apply only when both X and Y are above 0, so a window last at X
    ''' 0 and Y 120 opens at its default place. Errors are swallowed and the default placement
    ''' stays.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'restore the window position stored in the preferences
            If RememberLastPosition Then
                Dim EntityPreferenceKey As String = Me.Name & "_" & Me.EntityName
                If Preferences_Entity.GetValue(EntityPreferenceKey & ".X") <> String.Empty Then
                    'get the stored position if any.
                    If Preferences_Entity.GetValue(EntityPreferenceKey & ".Maximized") = "TRUE" Then
                        Me.WindowState = FormWindowState.Maximized
                    ElseIf CInt(Me.Preferences_Entity.GetValue(EntityPreferenceKey & ".X")) > 0 And CInt(Me.Preferences_Entity.GetValue(EntityPreferenceKey & ".Y")) > 0 Then
                        Me.DesktopBounds = New System.Drawing.Rectangle(CInt(Preferences_Entity.GetValue(EntityPreferenceKey & ".X")), CInt(Preferences_Entity.GetValue(EntityPreferenceKey & ".Y")), CInt(Preferences_Entity.GetValue(EntityPreferenceKey & ".Width")), CInt(Preferences_Entity.GetValue(EntityPreferenceKey & ".Height")))
                        Me.Location = New System.Drawing.Point(CInt(Preferences_Entity.GetValue(EntityPreferenceKey & ".X")), CInt(Preferences_Entity.GetValue(EntityPreferenceKey & ".Y")))
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on DialogResult. Abort keeps the form open and does nothing else. Cancel lets it
    ''' close. OK, set by Save and Close after a successful save, raises the close events and
    ''' form-close math without saving again. Any other value, None for example, runs SaveChanges
    ''' and closes only when that succeeds.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            ElseIf Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                ' The close events of a cancel are raised by FormClosing once the cancel is
                ' confirmed.
                e.Cancel = False
                Exit Sub
            ElseIf DialogResult = Windows.Forms.DialogResult.OK Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs())
                Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, args)
                CalculateMathFunctions(MathMode.FormClose)
                ' A close handler can keep the form open by setting Cancel on the args, which
                ' overrides the False set above.
                e.Cancel = args.Cancel
                Exit Sub
            End If

            ' A failed save keeps the form open; SaveChanges has already told the user why.
            If Me.SaveChanges() = True Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs())
                Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, args)
                'Recalculate entities on form close.
                CalculateMathFunctions(MathMode.FormClose)
                e.Cancel = args.Cancel
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try


        ' The window geometry is written even when the close was cancelled above, so the stored
        ' values always reflect the last close attempt. Keys are Me.Name & "_" & EntityName plus a
        ' suffix. For an entity named ORDERS, X is kept under
        ' frmSubEntityItemEditGallanex_ORDERS.X.
        Try
            'store position information from form size
            Dim scKey As String = Me.Name & "_" & Me.EntityName

            Me.Preferences_Entity.SetValue(scKey & ".X", CStr(Me.Location.X))
            Me.Preferences_Entity.SetValue(scKey & ".Y", CStr(Me.Location.Y))
            ' With the designer toolbar on the form, the stored height is 24 pixels less than the
            ' form's height, for example 600 is stored as 576; the width is stored unchanged in
            ' both branches.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Me.Preferences_Entity.SetValue(scKey & ".Width", CStr(Me.Size.Width))
                Me.Preferences_Entity.SetValue(scKey & ".Height", CStr(Me.Size.Height))

            Else
                Me.Preferences_Entity.SetValue(scKey & ".Width", CStr(Me.Size.Width))
                Me.Preferences_Entity.SetValue(scKey & ".Height", CStr(Me.Size.Height - 24))
            End If


            ' Only the exact text TRUE restores a maximized window on the next load.
            Dim scValue As String = CStr(IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
            Me.Preferences_Entity.SetValue(scKey & ".Maximized", scValue)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' This handler and frmEntitytItemEditGallanex_Closing both handle MyBase.Closing. Declining the
    ''' cancel here sets DialogResult to Abort, which is the value the other handler treats as "keep
    ''' the form open and do nothing else"; Abort is cleared once this close is over. Change the two
    ''' together.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim finalResult As DialogResult = DialogResult.Yes
            ' An empty ConfirmCancel preference is set to FALSE, so by default a cancel closes
            ' without a question; only the exact text TRUE turns the prompt on.
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then
                PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            End If
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                ' The default button is No, so pressing Enter keeps the form open.
                finalResult = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            If finalResult = DialogResult.Yes Then
                e.Cancel = False

                Me.DialogResult = Windows.Forms.DialogResult.Cancel 'so the navbar accepts the close/cancel event also.
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs())
                Dim closeArgs As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, closeArgs)
                ' A close handler may veto the cancel through closeArgs.Cancel; the cancel event
                ' below is raised in either case, with the current record as sender and no
                ' preferences in its args.
                e.Cancel = closeArgs.Cancel
                Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, , Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, args)
            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                ' BeginInvoke runs the reset only after this close has been handled, so the other
                ' Closing handler still sees Abort during this close. Without a window handle
                ' nothing is posted and Abort stays set.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets only while Abort is still set, so a result set in the meantime is kept; None is the
    ''' one value that does not close a modal form.
    ''' </summary>
    Private Sub ResetAbortResult()
        If Me.DialogResult = Windows.Forms.DialogResult.Abort Then Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub


#Region " CustomField "


    ''' <summary>
    ''' Walks only the form's direct children; UnBindControl goes into containers itself.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            Dim control As Control
            For Each control In Me.Controls
                UnBindControl(control)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before the walk, so only LayoutChanged, which clears it, can make a later
    ''' call bind again. BindControl handles its own errors, so one bad control does not stop its
    ''' siblings from being bound.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If Me.BindingsControlsCompleted = True Then
                Exit Sub
            End If
            BindingsControlsCompleted = True


            Dim control As Control
            For Each control In Me.Controls
                BindControl(control)
            Next

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Gives the form's context to any control that exposes properties named HostFramework,
    ''' HostApplication, ParentEntityManager, ParentEntityItem, EntityBindingSource,
    ''' EntityDescriptor, EntityManager or EntityName, found by name through TypeDescriptor so no
    ''' common base type is needed. A control with a non-empty ACTField is then wired, coloured,
    ''' enabled or disabled and bound, and its children are handled after it.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As System.Windows.Forms.Control)
        Try
            Dim ControlBindable As String
            Dim Field As String
            Dim BindableString As String
            ' Clears any error left beside the control from an earlier binding.
            errorProvider1.SetError(cControl, "")
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Me.HostFramework)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Me.HostApplication)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, Me.ParentEntityManager)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, Me.ParentEntityItem)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, Me.EntityBindingSource)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, Me.EntityDescriptor)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, Me.EntityManager)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, Me.EntityName)

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then

                Field = String.Empty
                Field = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl))
                If Field <> String.Empty Then
                    If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                        Try
                            CType(Me.SpellChecker1, DevExpress.XtraSpellChecker.ISpellChecker).UnregisterIgnoreList(cControl)
                        Catch ex As Exception
                        End Try
                    End If
                    ' These forward the control's own Validating and Validated events to the
                    ' shared CurrentFieldValidating and CurrentFieldValidated events, with the
                    ' control as sender.
                    AddHandler cControl.Validated, AddressOf Me.cControl_Validated
                    AddHandler cControl.Validating, AddressOf Me.cControl_Validating

                    ' -1 is a plain field, 1 a formula input and 0 a formula result; -9 and -8
                    ' match no case and are left alone. Inputs and results both recalculate on
                    ' Validated and differ only in colour, and only a control that is still plain
                    ' white is recoloured, so colours chosen in the layout are kept.
                    Select Case FieldCalculationType(Field)
                        Case -1
                            'Normal
                        Case 1 'Field
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0 'Result
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                    End Select

                    ' ACTBindable is read as text and CStr(False) is the text False, so CBool
                    ' below turns either back into a Boolean; text that is not a Boolean value
                    ' makes CBool throw, and the control is logged, left unbound and its children
                    ' skipped.
                    ControlBindable = CStr(False)
                    If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then
                        ControlBindable = CType(System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl), String)
                    End If

                    ' Text is bound unless the control names another property in ACTPropertyName,
                    ' such as Checked for a check box.
                    BindableString = "Text"
                    If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then
                        BindableString = CType(System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl), String)
                    End If
                    ' The create, edit and manager user-name fields are never bound, whatever
                    ' ACTBindable says.
                    If Field.ToUpper = "CREATEUSERNAME" Or Field.ToUpper = "EDITUSERNAME" Or Field.ToUpper = "MANAGERUSERNAME" Then ControlBindable = CStr(False)

                    Dim IsCompatibleField As Boolean = False
                    Dim IsReadOnly As Boolean = False

                    'Implemented to manage Read only/write features
                    Select Case Me.HostTableName
                        ' Only the custom and contact tables look up a field descriptor. For any
                        ' other table IsCompatibleField stays False, so no binding is added and
                        ' the control is only enabled when ACTBindable is True.
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim Fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Field, Me.EntityManager)
                            If Fd IsNot Nothing Then IsCompatibleField = True : IsReadOnly = Fd.IsReadOnly
                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim Fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(Me.HostFramework, Field)
                            If Fd IsNot Nothing Then IsCompatibleField = True : IsReadOnly = Fd.IsReadOnly
                    End Select
                    ' A known read-only field disables the control; a known writable field keeps
                    ' the Enabled value from the layout; an unknown field with ACTBindable True is
                    ' enabled.
                    If IsCompatibleField Then
                        If IsReadOnly = True Then
                            CObj(cControl).Enabled = False
                        End If
                    ElseIf CBool(ControlBindable) Then
                        CObj(cControl).Enabled = True
                    End If


                    ' The binding writes back on validation without formatting, and is added only
                    ' when the control has no binding yet, so a binding made by the layout is
                    ' kept. Example: ACTField ORDER_TOTAL, no ACTPropertyName and ACTBindable True
                    ' on a custom table with that alias give a binding of Text to ORDER_TOTAL on
                    ' the entity binding source.
                    If CBool(ControlBindable) And Not BindableString = String.Empty And IsCompatibleField Then
                        If cControl.DataBindings.Count = 0 Then cControl.DataBindings.Add(New System.Windows.Forms.Binding(BindableString, Me.EntityBindingSource, Field, False, Windows.Forms.DataSourceUpdateMode.OnValidation))
                    End If
                End If

            End If

            ' Children are handled after their parent; an exception on the parent skips them.
            If cControl.HasChildren Then
                Dim subcontrol As Control
                For Each subcontrol In cControl.Controls
                    BindControl(subcontrol)
                Next
            End If

        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            'Because you can not bind controls to a readonly MutableEntityField, the control is made read-only.
            CObj(cControl).ReadOnly = True
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try


    End Sub
    ''' <summary>
    ''' Undoes BindControl for the control and its children: context properties are set to Nothing,
    ''' the Validated and math handlers are removed, controls on known custom-entity fields are
    ''' hidden, and bindings are cleared. Validating handlers stay attached; LayoutChanged disposes
    ''' the controls right after this walk.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As System.Windows.Forms.Control)
        Try
            Dim BindableString As String
            Dim ControlBindable As String
            Dim Field As String

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, Nothing)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName") IsNot Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, Nothing)


            ' Starting from an empty name lets controls without ACTField pass the later checks
            ' with an empty field.
            Field = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then
                Field = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl))
                If Field <> String.Empty Then

                    RemoveHandler cControl.Validated, AddressOf Me.cControl_Validated

                    Select Case FieldCalculationType(Field)
                        Case -1 'None
                        Case 1 'Field
                            RemoveHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0 'Result
                            RemoveHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                    End Select

                End If
            End If

            ControlBindable = CType(False, String)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then
                ControlBindable = CType(System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl), String)
            End If


            BindableString = "Text"
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then
                BindableString = CType(System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl), String)
            End If

            If Field IsNot Nothing AndAlso (Field.ToString.ToUpper = "CREATEUSERNAME" Or Field.ToString.ToUpper = "EDITUSERNAME" Or Field.ToString.ToUpper = "MANAGERUSERNAME") Then ControlBindable = CType(False, String)

            If Field IsNot Nothing Then
                ' The lookup always uses the custom-entity manager, unlike BindControl, which
                ' chooses by HostTableName.
                Dim Fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Field, Me.EntityManager)
                If Fd IsNot Nothing Then

                    cControl.Visible = False

                    If Fd.IsReadOnly = True Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    ' A control that is not on a known field but marked bindable is disabled while
                    ' it is unbound.
                    If Field <> String.Empty AndAlso CBool(ControlBindable) Then
                        CObj(cControl).Enabled = False
                    End If
                End If

                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If


            If cControl.HasChildren Then
                Dim subcontrol As Control
                For Each subcontrol In cControl.Controls
                    UnBindControl(subcontrol)
                Next
            End If

        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            'Because you can not bind controls to a readonly MutableEntityField, it then skips the error.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try
    End Sub

#Region " MathFields "
    ''' <summary>
    ''' Classifies a field against the formula rows. Matching is a case-insensitive substring search
    ''' of its alias, display name and column name, and later rows overwrite earlier ones. Rows not
    ''' both Active and ActiveFieldChanged only mark -9 or -8 while nothing has matched yet. Unknown
    ''' fields and any exception give -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        Try
            ' Loaded here on first use, so PreferencesNetwork must be set before the first control
            ' is bound.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            End If
            Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, Me.EntityManager)
            If fd IsNot Nothing Then
                Dim nCalcType As Integer = -1
                Dim oRow As DataRow
                For Each oRow In oDSMathFunctions.Tables(0).Rows
                    If oRow("Active") = True And oRow("ActiveFieldChanged") = True Then
                        ' An alias that is Nothing, or empty, which VB compares as equal, uses
                        ' only the display and column names.
                        If fd.Alias = Nothing Then
                            If oRow("Formula").ToUpper.indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then nCalcType = 1 'Field
                            If oRow("Formula").ToUpper.indexof("." & fd.ColumnName.ToUpper.Trim) <> -1 Then nCalcType = 1 'Field
                            ' Results are tested after inputs and without a leading dot, so a
                            ' field used on both sides ends as 0. Example: Formula ORDERS.QTY *
                            ' ORDERS.PRICE with ResultField SUBTOTAL gives 1 for QTY and 0 for
                            ' both SUBTOTAL and a field named TOTAL, since TOTAL occurs inside
                            ' SUBTOTAL.
                            If oRow("resultfield").toupper.indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then nCalcType = 0 'Result
                            If oRow("ResultField").ToUpper.indexof(fd.ColumnName.ToUpper.Trim) <> -1 Then nCalcType = 0 'Result
                        Else
                            If oRow("Formula").ToUpper.indexof("." & fd.Alias.ToUpper.Trim) <> -1 Then nCalcType = 1
                            If oRow("Formula").ToUpper.indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then nCalcType = 1
                            If oRow("Formula").ToUpper.indexof("." & fd.ColumnName.ToUpper.Trim) <> -1 Then nCalcType = 1
                            If oRow("ResultField").ToUpper.indexof(fd.Alias.ToUpper.Trim) <> -1 Then nCalcType = 0 'Result
                            If oRow("ResultField").ToUpper.indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then nCalcType = 0 'Result
                            If oRow("ResultField").ToUpper.indexof(fd.ColumnName.ToUpper.Trim) <> -1 Then nCalcType = 0 'Result
                        End If
                    Else
                        'error check for non set
                        If nCalcType = -1 Then
                            If oRow("Formula").ToUpper.indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then nCalcType = -9 'Field Error
                            If oRow("ResultField").ToUpper.indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then nCalcType = -8 'Result Error
                        End If
                    End If
                Next
                Return nCalcType
            Else
                Return -1
            End If
        Catch
        End Try
        Return -1
    End Function
    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim dd As String = "D"
    End Sub
    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim sd As String = "D"
    End Sub

    ''' <summary>
    ''' Handles CurrentChanged, which fires when another record becomes current, for example on
    ''' navigation or after AddNew; edits to fields of the same record do not raise it.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged
        Try
            Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
            RaiseEvent CurrentSubItemChanged(Me.EntityBindingSource.Current, args)

        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Takes EventArgs, which VB's relaxed delegate conversion allows for Validating; no handler of
    ''' CurrentFieldValidating can cancel the control's validation through this path, since nothing
    ''' copies a Cancel back.
    ''' </summary>
    Public Sub cControl_Validating(ByVal sender As Object, ByVal e As EventArgs)

        Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
        RaiseEvent CurrentFieldValidating(sender, args)

    End Sub

    ''' <summary>
    ''' By the time Validated fires, a binding in OnValidation mode has already written the
    ''' control's value to the record, so handlers read the new value.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)

        Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
        RaiseEvent CurrentFieldValidated(sender, args)

    End Sub
#End Region
#End Region

#Region " SaveChanges "

    ''' <summary>
    ''' The argument is ignored; both overloads run the same checks and save.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        'method for backwards compatibility with 3.0 ONLY
        Return Me.SaveChanges()
    End Function
    ''' <summary>
    ''' Refuses when there is no current record or the record is linked to no contact, company,
    ''' group or opportunity at all. It then validates the form, raises the before-save event,
    ''' updates the record, raises the save event and clears the dirty flag. A failed validation
    ''' lists the error texts of the form's direct child controls before the general failure
    ''' message.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            'Validate location fields (Contact, Company, Group, Opportunity)
            If Me.EntityBindingSource.Current Is Nothing Then Return False
            ' The four link lists are tested for Nothing rather than for being empty, and a record
            ' linked through any one of them passes.
            If Me.EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And
               Me.EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And
               Me.EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And
               Me.EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then

                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
            ' Form.Validate validates the active control, so its pending edit reaches the record
            ' through its binding before the save.
            If Me.Validate() = True Then
                Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityBeforeSave(Me.EntityBindingSource.Current, args)
                If args.Cancel Then
                    Me.isDirty(Me.EntityBindingSource.Current) = True
                    Return False
                Else
                    ' Update runs only when per-entity preferences exist and the form is not
                    ' closing by Cancel; the save event and the dirty reset happen either way.
                    If Me.Preferences_Entity IsNot Nothing AndAlso Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                        Me.EntityBindingSource.Current.Update()
                    End If
                    RaiseEvent CustomSubEntitySave(Me.EntityBindingSource.Current, args)
                    Me.isDirty(Me.EntityBindingSource.Current) = False

                    Return True
                End If
            End If
            ' Only direct child controls are checked, so errors beside controls inside containers
            ' are not listed.
            Dim sError As String = ""
            For Each control As System.Windows.Forms.Control In Me.Controls
                If Len(Me.errorProvider1.GetError(control)) > 0 Then
                    sError = sError & Me.errorProvider1.GetError(control) & vbLf & vbCr
                End If
            Next
            If Len(sError) = 0 Then

            Else
                MessageBox.Show(sError, "List Of Errors")
            End If
            MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As Exception
            ' The inner exception's message is added because framework save errors often carry the
            ' useful detail there.
            Dim sMessage As String = ex.Message
            If ex.InnerException IsNot Nothing Then
                sMessage = sMessage & vbCr & vbCr & ex.InnerException.Message
            End If
            MessageBox.Show(sMessage, "Error saving record.", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)

            LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' For each binding of the given manager whose member equals the property name, shows the
    ''' message beside that binding's control; passing an empty message clears the error, as
    ''' ErrorProvider.SetError does.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, _
                                ByVal pErrorProvider As ErrorProvider, _
                                ByVal pstrDataSourcePropertyName As String, _
                                ByVal pstrErrorMessage As String)
        Try
            Dim objBinding As Binding
            Dim pBindingMemberInfo As BindingMemberInfo

            For Each objBinding In pBindingBase.Bindings
                pBindingMemberInfo = objBinding.BindingMemberInfo
                If pBindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    'This one matches the listed column

                    pErrorProvider.SetError(objBinding.Control, pstrErrorMessage)
                End If
            Next objBinding
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

#End Region

#Region " EntityBindingSource "

    ''' <summary>
    ''' Makes bound controls read the current record again, for example after a handler changed its
    ''' fields in code.
    ''' </summary>
    Public Sub RefreshUI()
        Me.EntityBindingSource.ResetCurrentItem()
    End Sub
#End Region

#Region " NavBar "

    ''' <summary>
    ''' The WithEvents assignment moves every nav bar button handler onto the bar found or created;
    ''' a layout with no bar leaves the field Nothing and the buttons unwired. An error thrown by
    ''' FindNavBar is logged here.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            Me.usrPanelNavBar = CType(FindNavBar(), usrPanelNavBarV2)
            If Me.usrPanelNavBar Is Nothing = False Then Me.usrPanelNavBar.Visible = True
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
    ''' First returns a V2 bar that is already a direct child. Failing that, the first older bar is
    ''' hidden and a new V2 bar docked at the top takes its place; a layout with neither yields
    ''' Nothing.
    ''' </summary>
    Private Function FindNavBar() As System.Windows.Forms.Control
        Try
            Dim control As Windows.Forms.Control
            For Each control In Me.Controls
                If TypeOf control Is Gallanex.Common.Classes.usrPanelNavBarV2 Then
                    Return control
                End If
            Next
            For Each control In Me.Controls
                If TypeOf control Is Gallanex.Common.Classes.usrPanelNavBar Then
                    control.Visible = False

                    Dim uservice As New Gallanex.Common.Classes.usrPanelNavBarV2
                    uservice.Dock = System.Windows.Forms.DockStyle.Top
                    Me.Controls.Add(uservice)
                    Return uservice
                End If
            Next
        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindNavBar: " & ex.Message())
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Saves first, and a failed save opens nothing. After the designer closes, the settings are
    ''' backed up, the formula DataSet is reloaded so formula changes are picked up, and
    ''' LayoutChanged rebuilds the form from the same file so layout changes show.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            If Me.SaveChanges = True Then
                'Return to Form
                Me.NavBarRemove()
                Dim cDSDesigner As DesignerShell
                cDSDesigner = New DesignerShell(Me.CurrentLayoutFileName, Me, Me.EntityName, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), False, False)
                Try
                    cDSDesigner.ShowDialog(CType(Me.HostApplication, System.Windows.Forms.Form))
                    Try
                        Gallanex.Common.Toolkit.Backup.BackupImpactSettings(Me.HostFramework)
                    Catch ex As Exception
                        LogError.Write(ex, "SavePreferences:BackupImpactSettings")
                    End Try
                Catch ex As System.IO.FileLoadException

                    ' When the message starts with that text, the user may copy the named assembly
                    ' from the framework folder for the runtime version into the plug-ins folder,
                    ' only if the source exists and the target does not. Example: an assembly
                    ' whose simple name is System.Design is copied as System.Design.dll into
                    ' Plugins under the startup path.
                    If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        Dim sourceFilePath As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType().Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        Dim fileDesinationPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"

                        If File.Exists(sourceFilePath) Then
                            If Not File.Exists(fileDesinationPath) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    File.Copy(sourceFilePath, fileDesinationPath)
                                    If File.Exists(fileDesinationPath) Then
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
                ' The designer is disposed after its dialog returns, whether it closed normally or
                ' with an error handled above.
                cDSDesigner.Dispose()
                Me.oDSMathFunctions = Me.PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
                Me.LayoutChanged(Me.CurrentLayoutFileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the bar from the binding source and the entity's layout folder, enables both
    ''' open-parent menus only when the record has a parent ID and a parent name, and shows the
    ''' designer menu only to users allowed to change the database. All errors are swallowed, so an
    ''' exception part way leaves the later menu states as they were.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try

            If Me.usrPanelNavBar Is Nothing Then Exit Sub

            ' The folder passed is the Toolkit folder under the workgroup plus the entity name,
            ' the same folder the layout drop-down handler combines with a chosen file name.
            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName, Me.CurrentLayoutFileName)
            Dim ParentEntityName As String
            Dim ParentEntityID As String = String.Empty
            ParentEntityName = String.Empty

            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If
            ' Either value empty disables the menus; for example, a parent ID with an empty parent
            ' name gives disabled menus.
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If


            If ACTData.CanUserModifyDatabase(Me.HostFramework) Then
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If



        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " usrPanelNavBar_Btn "

    ''' <summary>
    ''' OK is set only after a successful save, so the Closing handler takes its OK branch and does
    ''' not save a second time.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If Me.SaveChanges = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

#End Region

#Region " Btns "

    ''' <summary>
    ''' Saves in place; the form stays open and keeps its position.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If Me.SaveChanges = True Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
#End Region

#Region " Navigation "

    Private Sub BtnSpellClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSpellClick


        Try
            Cursor.Current = Cursors.WaitCursor
            ' Validating first moves the active control's edit into the record before the text is
            ' checked.
            Me.FindForm.Validate()

            ' Only top-level TextBoxGallanex controls are checked. Text boxes inside containers are
            ' skipped.
            For Each control As System.Windows.Forms.Control In Me.Controls
                If TypeOf control Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                    Try
                        CType(Me.SpellChecker1, DevExpress.XtraSpellChecker.ISpellChecker).UnregisterIgnoreList(control)
                        Me.SpellChecker1.Check(control)
                    Catch ex As Exception
                    End Try
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BtnSpellClick_Click")
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try

            ' Each move saves first, and a failed save keeps the current position; UpdateNavBar
            ' then recomputes the parent menus for the newly current record.
            If Me.SaveChanges = True Then
                Me.EntityBindingSource.MoveFirst()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' Uses the compatibility overload, which runs the same save.
            If Me.SaveChanges(True) = True Then
                ' On the first record the position stays at 0.
                Me.EntityBindingSource.MovePrevious()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If Me.SaveChanges = True Then
                ' On the last record the position stays where it is, as with any BindingSource.
                Me.EntityBindingSource.MoveNext()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try


    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If Me.SaveChanges = True Then
                Me.EntityBindingSource.MoveLast()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try

    End Sub
#End Region

#Region " Edit "
    ''' <summary>
    ''' The confirmation defaults to No and no save is attempted first. Whether Remove also deletes
    ''' the record from the database depends on the list behind the binding source. When no records
    ''' remain the form calls Close.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick

        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then


                ' The removed record is the delete event's sender. After Remove, Current is the
                ' record that moved into the freed position, which is then updated.
                Dim removedItem As Object = Me.EntityBindingSource.Current
                Me.EntityBindingSource.Remove(removedItem)
                Dim args As New CustomEntityItemEventArgs(removedItem, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityDelete(removedItem, args)
                If Me.EntityBindingSource.Current IsNot Nothing Then
                    Me.EntityBindingSource.Current.Update()
                    Me.UpdateNavBar()
                    Me.NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As PermissionDeniedException
            ' Permission errors from the framework are shown to the user instead of being logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try


    End Sub

    ''' <summary>
    ''' Saves the current record, then reads its contact, company, group and opportunity lists
    ''' before AddNew, because AddNew makes the new item current. The lists go to
    ''' SubEntityItemAddDefaultValues along with the new item, after which the new item is made
    ''' current and the new-record event is raised.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            Dim mContactList As Act.Framework.Contacts.ContactList
            Dim mCompanyList As Act.Framework.Companies.CompanyList
            Dim mGroupList As Act.Framework.Groups.GroupList
            Dim oOpportunityList As Act.Framework.Opportunities.OpportunityList
            If Me.SaveChanges = True Then
                mContactList = CType(Me.EntityBindingSource.Current.getContacts(Nothing), Act.Framework.Contacts.ContactList)
                mCompanyList = CType(Me.EntityBindingSource.Current.getCompanies(Nothing), Act.Framework.Companies.CompanyList)
                mGroupList = CType(Me.EntityBindingSource.Current.getGroups(Nothing), Act.Framework.Groups.GroupList)
                oOpportunityList = CType(Me.EntityBindingSource.Current.getOpportunities(Nothing), Act.Framework.Opportunities.OpportunityList)
                Dim cSubEntityItem As CustomSubEntityGallanex
                cSubEntityItem = CType(Me.EntityBindingSource.AddNew(), CustomSubEntityGallanex)

                CustomSubEntity.SubEntityItemAddDefaultValues(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Me.ParentEntityManager, Me.ParentEntityItem, Nothing, mContactList, mCompanyList, mGroupList, oOpportunityList, Me.Preferences_Entity, Me.PreferencesNetwork, Me.CurrentLayoutFileName, String.Empty, String.Empty, cSubEntityItem)
                Dim nI As Integer
                ' Linear search by Guid over the data source through late binding, stopping at the
                ' first match. Example: with three existing records and the new item at index 3,
                ' Position becomes 3.
                For nI = 0 To Me.EntityBindingSource.DataSource.Count - 1
                    If cSubEntityItem.ID = CType(Me.EntityBindingSource.DataSource(nI).ID, Guid) Then
                        Try
                            Me.EntityBindingSource.Position = nI
                            Me.EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                Me.UpdateNavBar()
                ' Raised only when the save above succeeded and the new record was added.
                Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityNew(Me.EntityBindingSource.Current, args)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Validates first so the active control's edit is in the record, applies every formula row,
    ''' then saves; the confirmation appears only when the save succeeds. Since the math runs before
    ''' the save, a failed save leaves the computed values in the unsaved record.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick

        Try
            If Me.Validate() = True Then
                CalculateMathFunctions(MathMode.All)
                If Me.SaveChanges() = True Then
                    Me.UpdateNavBar()
                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Asks first with No as default, then sets Cancel and closes; FormClosing asks once more when
    ''' ConfirmCancel is TRUE.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Shows a print preview of the form's client area with margins of 30 hundredths of an inch on
    ''' every side. The landscape setting comes from QuickPrintLandscape, set to TRUE when empty,
    ''' and only the exact text TRUE gives landscape.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Dim col1 As System.Drawing.Color = Me.BackColor
        Try
            Dim bboolean As Boolean = False
            Try
                If Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then Me.PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                bboolean = CBool(IIf(Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False))
            Catch ex As Exception
                'Do nothing
            End Try


            Dim m As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = m
            Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bboolean
            Me.usrPanelNavBar.Visible = False


            Me.usrPanelNavBar.Visible = False

            'removes from view
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            ' The nav bar and designer toolbar are hidden and the background set to white for the
            ' capture; DoEvents lets the form repaint in that state first, and Finally restores
            ' all three even when printing fails.
            Me.BackColor = Color.White
            Application.DoEvents()
            Me.PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        Finally
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
            Me.usrPanelNavBar.Visible = True
            Me.BackColor = col1
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then passes the first contact, company and group linked to the record, or Nothing
    ''' when a list is missing or empty, to the print dialog for the custom table together with the
    ''' current record; the dialog is disposed once it closes.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            If Me.Validate = True Then
                Dim mContact As Act.Framework.Contacts.Contact
                Dim mCompany As Act.Framework.Companies.Company
                Dim mContactList As ContactList
                Dim mCompanyList As Act.Framework.Companies.CompanyList
                Dim mGroupList As Act.Framework.Groups.GroupList

                Dim oCustomEntityList As CustomEntityList(Of CustomSubEntityGallanex)
                Dim oCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
                oCustomEntityList = Nothing
                oCustomEntityManager = Nothing

                mContact = Nothing
                mCompany = Nothing
                Dim mGroup As Act.Framework.Groups.Group = Nothing
                mContactList = Nothing
                mCompanyList = Nothing
                mGroupList = Nothing

                mContactList = CType(Me.EntityBindingSource.Current.GetContacts(Nothing), Act.Framework.Contacts.ContactList)
                mCompanyList = CType(Me.EntityBindingSource.Current.GetCompanies(Nothing), Act.Framework.Companies.CompanyList)
                mGroupList = CType(Me.EntityBindingSource.Current.GetGroups(Nothing), Act.Framework.Groups.GroupList)


                If mContactList IsNot Nothing AndAlso mContactList.Count > 0 Then mContact = mContactList(0)
                If mCompanyList IsNot Nothing AndAlso mCompanyList.Count > 0 Then mCompany = mCompanyList(0)
                If mGroupList IsNot Nothing AndAlso mGroupList.Count > 0 Then mGroup = mGroupList(0)


                Dim cForm As New frmDialogPrintEntity(CType(Me.HostApplication, Act.UI.ActApplication), Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ACTData.ACTTableName.TBL_CUSTOM, String.Empty, Nothing, Me.EntityBindingSource.Current, Me.EntityManager, Me.ParentEntityItem, Me.ParentEntityManager, oCustomEntityList, oCustomEntityManager, Nothing, Nothing, mContact, mCompany, mGroup, Me.PreferencesNetwork, Me.Preferences_Entity, 0, 0, 0)
                cForm.ShowDialog()
                cForm.Dispose()
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the parent's ID and entity name from the record's ParentEntityID and ParentEntityName
    ''' fields, loads that entity's manager and the record by Guid, and opens it through
    ''' SubEntityItemEdit. An ID that is not a Guid makes New Guid throw, which is logged; a parent
    ''' that cannot be found opens nothing.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            ' These locals hide the form's properties of the same name, so opening a parent leaves
            ' this form's own parent manager and item unchanged.
            Dim ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim ParentEntityItem As CustomSubEntityGallanex
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ParentEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, ParentEntityName)
                ParentEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityID), ParentEntityManager)
                If ParentEntityItem IsNot Nothing Then
                    CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ParentEntityItem, Nothing, ParentEntityManager)
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        Me.OpenDesigner()
    End Sub

    ''' <summary>
    ''' The drop-down supplies only a file name, combined here with the entity's layout folder.
    ''' Example: entity ORDERS and file Compact.xml give ORDERS\Compact.xml inside the Toolkit
    ''' folder under the workgroup path.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        'See if the file exists then set the layout.
        Dim LayoutFileNameAndPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & "\" & LayoutFileName
        Me.LayoutChanged(LayoutFileNameAndPath)
    End Sub


#Region " LayoutChange "

    ''' <summary>
    ''' Rebuilds the form for another layout file, only when that file exists or can be created. A
    ''' white panel fills the form while the new layout loads, the binding guard is cleared so
    ''' SetBinding runs again, and the placeholder is removed once the new nav bar is in place. The
    ''' window, binding source and record stay the same; only the controls are replaced.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) = True Then

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                'assign new layout file name
                Me.CurrentLayoutFileName = LayoutFileNameAndPath

                'unbind all controls
                Me.UnBindControls()
                'need to remove all controls, clear layout.. want to make sure
                'we get a reload
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next

                Me.Controls.Clear()
                Dim panel As New System.Windows.Forms.Panel
                panel.BackColor = Color.White
                Me.Controls.Add(panel)
                panel.Dock = DockStyle.Fill
                panel.Visible = True
                panel.BringToFront()

                Me.BindingsControlsCompleted = False
                Me.PopulateControls()
                Me.NavBarAdd() 'Adds the NavBar after the controls are added
                Me.UpdateNavBar()
                Me.Controls.Remove(panel)
                panel.Dispose()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub

#End Region


#Region " Math "

    ''' <summary>
    ''' Loads the formula DataSet on first use, then hands the current record, the manager and this
    ''' form to the Math routine for the mode. For All, every row of the first table goes to
    ''' CalculateMathRow, and the loop itself does not filter rows. Errors are logged with the
    ''' message added to the context.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)

        Try
            If Me.oDSMathFunctions Is Nothing Then
                Me.oDSMathFunctions = Me.PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            End If
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.All
                    Dim oRow As DataRow
                    For Each oRow In Me.oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(Me.HostApplication, Me.HostFramework, oRow, Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Attached to Validated of formula controls by BindControl. The DataSet is not loaded here
    ''' because FieldCalculationType has already loaded it before this handler could be attached. A
    ''' control without ACTField returns at once.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        Dim fd As Object

        Dim sFieldName As String = String.Empty
        If System.ComponentModel.TypeDescriptor.GetProperties(sender).Item("ACTField") Is Nothing Then Exit Sub
        sFieldName = CStr(System.ComponentModel.TypeDescriptor.GetProperties(sender).Item("ACTField").GetValue(sender))
        If sFieldName Is Nothing Then Exit Sub


        ' The descriptor is looked up by alias and may be Nothing; it is passed on to
        ' CalculateValueChanged with the current record in either case.
        fd = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, Me.EntityManager)

        Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, fd, ACTTableName.TBL_CUSTOM, Me)
    End Sub

#End Region


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For Each control As System.Windows.Forms.Control In Me.Controls
            If TypeOf control Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                Try
                    Me.SpellChecker1.Check(control)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub
End Class
