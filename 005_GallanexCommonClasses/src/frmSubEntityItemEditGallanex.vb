' Provides a data-entry window for one item of a custom sub-entity. The window is built at run
' time from a layout file and bound, through a BindingSource, to a list of such items. The
' constructor stores the host objects and entity context, prepares preferences and spell checking,
' then loads the layout, binds each control that names a field through its ACTField property, and
' hooks up the navigation bar. The show methods move the binding source to the requested item and
' raise the open events before displaying the form. Navigating, adding, designing and closing
' first go through SaveChanges. Formula rows from a preferences DataSet decide which fields
' trigger recalculation, and Shared events let outside code observe or veto saves and closes.
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.UI
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework.ACTSupportingCollections
Imports Gallanex.Common.Toolkit
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.DocEngine

''' <summary>
''' Layout controls are added to this form at run time. Most behaviour therefore reaches them
''' through the Controls collection and late-bound or TypeDescriptor property access, not through
''' designer fields.
''' </summary>
Public Class frmSubEntityItemEditGallanex
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

    ''' <summary>
    ''' Handlers receive arguments built from the current item, the parent item, the entity name,
    ''' the manager and the binding source. The sender depends on the event: the current item for
    ''' save, cancel, dirty and current-changed, the removed item for delete, and the validated
    ''' control for the field events.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    ''' <summary>
    ''' EventFormOpen and EventFormClose are declared with this signature but are raised with
    ''' CustomEntityItemEventArgs, so their handlers can cast e to read the item and set Cancel.
    ''' </summary>
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Folder of spelling dictionaries under the application's Plugins folder; the constructor
    ''' loads the default dictionary and the dictionary collection from here.
    ''' </summary>
    Private DictionaryPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\Dictionaries\"
    Protected WithEvents SpellChecker1 As New DevExpress.XtraSpellChecker.SpellChecker
    Protected WithEvents SharedDictionaryStorage1 As SharedDictionaryStorage

    Protected SpellOptions1 As New OptionsSpelling
    ''' <summary>
    ''' These events are Shared, so a handler added once receives them from every open instance of
    ''' this form and must tell instances apart by sender or arguments. SaveChanges reads back
    ''' Cancel after CustomSubEntityBeforeSave, and a handler that sets it stops the save.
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
    ''' The plain open and close events carry empty EventArgs and are raised just before
    ''' EventFormOpen and EventFormClose; only the closing pair can stop a close, through the Cancel
    ''' flag of EventFormClose.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler

    Private _EntityName As String = String.Empty
    Friend _HostFramework As ActFramework
    ''' <summary>
    ''' Held untyped: it is cast to Form wherever it serves as a dialog owner and returned as
    ''' ActApplication by GetHostApplication, so the object supplied must support both uses.
    ''' </summary>
    Friend _HostApplication As Object
    Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip
    ''' <summary>
    ''' Assigned by NavBarAdd from the loaded layout. Because it is WithEvents, each assignment
    ''' moves the Handles clauses of the button handlers below to the new bar; while it is Nothing,
    ''' none of those handlers run.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' WithEvents, so the CurrentChanged handler follows whatever source is assigned; setting it to
    ''' Nothing through ClearEntityBindingSource detaches that handler.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource

    ''' <summary>
    ''' View and tab modes are not used by this form itself; they are passed on when it creates new
    ''' items, prints or opens the parent record.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.ImpactCustom
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.All

    ''' <summary>
    ''' Selects the routine in CalculateMathFunctions. FormOpen runs before the form is shown and
    ''' FormClose on an accepted close. FieldChanged recalculates after an edit. All passes every
    ''' formula row to Math.CalculateMathRow.
    ''' </summary>
    Public Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum

    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor

    Private _EntityGridEx As GridEX
    ''' <summary>
    ''' The parent manager and parent item are not read here except to fill event arguments and to
    ''' inject into controls that expose matching properties.
    ''' </summary>
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Guards SetBinding so the Validating and Validated handlers are attached only once per
    ''' layout. LayoutChanged resets it to False after unbinding, so the rebuilt controls get bound
    ''' again.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Copied from the item's IsNew whenever a show method moves to an item; GetIsNew reports it to
    ''' callers.
    ''' </summary>
    Friend _isNew As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    ''' <summary>
    ''' Shared, so one Activity value is seen by every instance of this form.
    ''' </summary>
    Friend Shared _Activity As Activity

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property
    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property
    Public Shared Property Activity() As Activity
        Get
            Return _Activity
        End Get
        Set(value As Activity)
            _Activity = value
            If _Activity IsNot Nothing Then
            End If
        End Set
    End Property
    Public Function GetEntityName() As String
        ' Unlike EntityName, this reads the managed entity directly, so it needs a manager; the
        ' name is passed through ProperCase.
        Return ProperCase(EntityManager.ManagedEntity.Name)
    End Function
    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function
    Public Function GetEntityItem() As CustomSubEntityGallanex
        ' Returns the binding source's current object; a BindingSource with no items has no
        ' current object, so the result is then Nothing.
        Return EntityBindingSource.Current
    End Function
    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function
    Public Sub ClearEntityBindingSource()
        ' Setting the WithEvents property to Nothing also detaches the CurrentChanged handler from
        ' the old source.
        EntityBindingSource = Nothing
    End Sub
    Public Function GetEntityGridEx() As GridEX
        Return _EntityGridEx
    End Function
    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function
    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function
    Public Function GetHostFramework() As ActFramework
        Return HostFramework
    End Function
    Public Function GetHostApplication() As ActApplication
        Return HostApplication
    End Function
    Public Property HostApplication As Object
        Get
            Return _HostApplication
        End Get
        Set(value As Object)
            _HostApplication = value
        End Set
    End Property

    Public Property HostFramework As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function
    ''' <summary>
    ''' The parameter only supplies the sender for CustomSubEntityIsDirty; the flag itself is one
    ''' field. Setting True raises that event with the current item's arguments. Both True and False
    ''' are copied to isDirty reached through the usrPanelNavBarV2 type, not through the
    ''' usrPanelNavBar instance.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
            If Value Then
                Dim ea As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, ea)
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
    Private Property EntityGridEx() As GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal Value As GridEX)
            _EntityGridEx = Value
        End Set
    End Property
    ''' <summary>
    ''' With a manager, the managed entity's name is returned. Without one, the contact, company,
    ''' group and opportunity tables map to fixed upper-case names, and any other table, TBL_CUSTOM
    ''' included, returns the last value set. For example, HostTableName TBL_COMPANY with no manager
    ''' gives "COMPANY" even after the setter stored another name.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Select Case HostTableName
                    Case ACTTableName.TBL_CONTACT : Return "CONTACT"
                    Case ACTTableName.TBL_COMPANY : Return "COMPANY"
                    Case ACTTableName.TBL_GROUP : Return "GROUP"
                    Case ACTTableName.TBL_OPPORTUNITY : Return "OPPORTUNITY"
                End Select
                Return _EntityName
            End If
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    ''' <summary>
    ''' Falls back straight to the stored name without the host-table mapping, so with no manager it
    ''' can differ from EntityName for the four standard tables.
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
    ''' Preferences_Entity holds per-entity settings such as window placement. PreferencesNetwork
    ''' holds shared settings such as ConfirmCancel, QuickPrintLandscape, the formula colours and
    ''' the formula DataSet. The constructor creates either one when the caller passes Nothing.
    ''' </summary>
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact
    Friend HostTableName As ACTTableName
    Private _RememberLastPosition As Boolean = True

    ''' <summary>
    ''' Formula rows for this entity, loaded on first use by FieldCalculationType or
    ''' CalculateMathFunctions and reloaded after the designer closes. Only the first table is read;
    ''' its Active, ActiveFieldChanged, Formula and ResultField columns drive field classification.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing

    ''' <summary>
    ''' Replaces the stored layout path only when CurrentLayoutFileExists succeeds, otherwise the
    ''' old path stays. The controls are not rebuilt here; LayoutChanged does that.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub
    ''' <summary>
    ''' Created at the end of the constructor; if creation throws, the error is logged and the field
    ''' stays Nothing.
    ''' </summary>
    Private Compiler As CompilerDynamicVB
    Private CurrentLayoutFileName As String = String.Empty
    ''' <summary>
    ''' File.Exists is False for an empty string, so an empty or missing path always reaches the
    ''' DesignerShell construction. Only that constructor's side effect matters: the instance is not
    ''' kept, and the second File.Exists call decides the result. Because the constructor,
    ''' SetCurrentLayoutFileName, PopulateControls and LayoutChanged all call this check, any of
    ''' them may start that step for an absent file. Exceptions are logged and give False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Dim _dShell As DesignerShell
        Try
            If File.Exists(CurrentLayoutFileName) Then
                Return True
            End If
            'this shouldn't happen... however, create a custom layout
            If Not File.Exists(CurrentLayoutFileName) Then
                _dShell = New DesignerShell(CurrentLayoutFileName, Me.FindForm, Me.EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If
            'once again
            If File.Exists(CurrentLayoutFileName) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function

#Region " Designer "
    ''' <summary>
    ''' Hooks MouseHover on the added control and, recursively, on every descendant it already
    ''' contains, so nested layout controls get tooltips too. Children added later to a nested
    ''' container do not pass through here.
    ''' </summary>
    Protected Overloads Overrides Sub OnControlAdded(e As System.Windows.Forms.ControlEventArgs)
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren = True Then
            For Each c As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(c))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub
    ''' <summary>
    ''' Relies on late binding: the tooltip text is read from the control, then its parent, then its
    ''' grandparent, and a member missing at one level throws and moves the search up. The header is
    ''' taken from the control's ACTField value, or from its Name when that value is empty.
    ''' </summary>
    Private Sub Tooltip_MouseHover(sender As Object, e As EventArgs)
        Try
            Dim ttSettings As Janus.Windows.Common.SuperTipSettings = New Janus.Windows.Common.SuperTipSettings
            Try
                ttSettings.Text = sender.tooltip
            Catch ex As Exception
                Try
                    ttSettings.Text = sender.parent.tooltip
                Catch ex2 As Exception
                    Try
                        If sender.parent.parent IsNot Nothing Then
                            ttSettings.Text = sender.parent.parent.tooltip
                        End If
                    Catch

                    End Try
                End Try
            End Try
            Try
                ttSettings.HeaderText = sender.actfield
                If ttSettings.HeaderText = String.Empty Then
                    Try
                        ttSettings.HeaderText = sender.name
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception
                Try
                    ttSettings.HeaderText = sender.parent.actfield
                Catch ex2 As Exception
                    Try
                        If sender.parent.parent IsNot Nothing Then
                        End If
                    Catch

                    End Try
                End Try
            End Try
            ' Nothing is shown when no level supplied tooltip text; otherwise the tip appears at
            ' the cursor for 5000 milliseconds.
            If ttSettings.Text <> String.Empty Then
                ttSettings.WordWrap = True
                ttSettings.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Office2007
                janusSuperTip1.Show(ttSettings, Cursor.Position, 5000)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Queued through BeginInvoke by FormClosing, so it runs after the refused close has finished.
    ''' It only turns Abort back to None, leaving any other result alone, so the next close attempt
    ''' is judged normally.
    ''' </summary>
    Private Sub ResetAbortResult()
        If Me.DialogResult = Windows.Forms.DialogResult.Abort Then Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    ''' <summary>
    ''' Construction order matters. The context fields and manager are set first, because
    ''' EntityName, and through it the descriptor, preferences and icon path, depend on the manager.
    ''' The layout path is set before PopulateControls reads it. The navigation bar is located only
    ''' after the layout's controls exist.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, _
                   ByVal HostFramework As ActFramework, ByVal HostTableName As ACTTableName, _
                   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                   ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                   ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cBindingSource As BindingSource, _
                   ByVal cSubEntityItem As CustomSubEntityGallanex, _
                   ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, _
                   ByVal cEntityGridEx As GridEX, _
                   ByVal Preferences_Entity As Preferences_View, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal CurrentLayoutFileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            Me.EntityBindingSource = cBindingSource
            Me.EntityManager = cEntityManager
            ' Needs the manager assigned just above: EntityName returns the managed entity's name
            ' only once EntityManager is set.
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            EntityGridEx = cEntityGridEx
            ParentEntityManager = cParentEntityManager
            ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            ' The path is kept only if the file exists or can be created; otherwise it stays empty
            ' and PopulateControls warns about a missing name.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If
            ' The error provider uses the same data source and member as the binding source, so it
            ' can show errors that the data items report for bound fields; with no binding source
            ' it is left unconfigured.
            If EntityBindingSource IsNot Nothing Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            ' The per-user preference folder lies under the user's Personal folder, and the shared
            ' one is the workgroup path of the current database's supplemental files.
            Dim AppDataFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
            Dim SharedFolder As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            If PreferencesNetwork Is Nothing Then PreferencesNetwork = New Preferences_Impact(AppDataFolder, SharedFolder, HostFramework.CurrentDatabase)
            ' A preference folder that does not exist falls back to the workgroup's
            ' Gallanex\Toolkit folder.
            If Not Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) Then PreferencesNetwork.PreferenceFolderShared = SharedFolder & "\Gallanex\Toolkit\"
            ' The entity preferences are keyed by EntityName and linked to the network
            ' preferences' shared settings, so PreferencesNetwork must be ready before this line.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(AppDataFolder, SharedFolder, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, String.Empty)

        Catch ex As Exception
            ' Errors while storing context or creating preferences end construction, whereas the
            ' spelling, compiler and icon steps below only log their errors.
            Throw
        End Try
        Try
            ' Spell checking is skipped in design mode so the designer does not load dictionaries
            ' from the application's startup folder.
            If Not (Me.DesignMode) Then
                Me.SharedDictionaryStorage1 = New DevExpress.XtraSpellChecker.SharedDictionaryStorage(Me.components)

                'spell check
                Dim dicts As DictionaryCollection = Me.SharedDictionaryStorage1.Dictionaries
                Spelling.PopulateDefaultDictionary(DictionaryPath)
                Spelling.PopulateDictionaries(DictionaryPath, dicts)
                Me.SpellChecker1.Culture = Globalization.CultureInfo.CurrentCulture
                Me.SpellChecker1.SpellingFormType = SpellingFormType.Outlook
                ' Checks as the user types, using the current UI culture, and opens Outlook-style
                ' suggestion forms for explicit checks.
                Me.SpellChecker1.SpellCheckMode = SpellCheckMode.AsYouType

                ' Registering TextBoxGallanex with these DevExpress managers lets the spell checker
                ' handle it like a plain TextBox.
                DevExpress.XtraSpellChecker.Native.SpellCheckTextControllersManager.Default().RegisterClass(GetType(CustomControls.TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.SimpleTextBoxTextController))
                DevExpress.XtraSpellChecker.Native.SpellCheckTextBoxBaseFinderManager.Default.RegisterClass(GetType(CustomControls.TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.TextBoxFinder))


            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Load.SpellCheker")
        End Try

        ' Layout is suspended while the layout file adds controls, so the form lays itself out
        ' once after binding and the navigation bar setup.
        Me.SuspendLayout()
        PopulateControls()
        NavBarAdd()
        UpdateNavBar()
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.ResumeLayout()

        Try
            Compiler = New CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try

        Try
            ' The icon is a JPEG named after the entity in the Toolkit folder under the workgroup
            ' path; for an entity INVOICE the file is INVOICE.jpg. A missing file leaves the
            ' default icon.
            Dim IconFileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & ".jpg"
            If File.Exists(IconFileName) Then
                Dim myBitMap As System.Drawing.Bitmap = Nothing
                Using myFileStream As New FileStream(IconFileName, FileMode.Open)
                    myBitMap = CType(System.Drawing.Image.FromStream(myFileStream), System.Drawing.Bitmap)
                End Using
                ' The bitmap is converted to an icon and then disposed; errors only leave the
                ' form's icon unchanged.
                Me.Icon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(myBitMap)
                myBitMap.Dispose()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Icon.FromHandle")
        End Try

    End Sub


    ''' <summary>
    ''' Public entry point that runs the same layout load as the private overload; the string
    ''' argument is not read.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub
    ''' <summary>
    ''' Loads the current layout into this form, then binds and refreshes the navigation bar.
    ''' Without a usable layout file it only warns. In both cases the caption becomes the entity's
    ''' display name, which needs a manager; an error there is logged.
    ''' </summary>
    Private Sub PopulateControls()
        Dim _LayoutSync As FormLayoutSync
        Try

            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                ' The FormLayoutSync constructor does the work of adding the layout's controls to
                ' this form; the instance is dropped straight away.
                _LayoutSync = New FormLayoutSync(Me, CurrentLayoutFileName, True)
                _LayoutSync = Nothing
                Me.FormBorderStyle = FormBorderStyle.Sizable
                Me.AutoScroll = True
                Me.ControlBox = True
                ' Binding and navigation-bar refresh need a binding source; without one the
                ' controls are shown unbound.
                If EntityBindingSource IsNot Nothing Then
                    SetBinding()

                    UpdateNavBar()
                End If
            Else
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & Me.CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
            End If
            Me.Text = EntityManager.ManagedEntity.DisplayName
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try

    End Sub
#Region " ShowEntity "

    ''' <summary>
    ''' Shows the form without blocking. On the normal path the method returns DialogResult.Cancel,
    ''' as on the error paths, so the return value does not report whether the form opened.
    ''' </summary>
    Public Function ShowEntity() As Object

        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
        ' These arguments include Preferences_Entity, unlike the ones built for field and save
        ' events, which pass Nothing there.
        Dim iEntityItemArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
        RaiseEvent EventFormOpen(Me, iEntityItemArgs)
        ' Open-time formulas run before the form is shown, so values they set are visible once it
        ' appears.
        CalculateMathFunctions(MathMode.FormOpen)

        Try
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
            Me.BringToFront()
            Me.Activate()
            Me.Show()

        Catch ex As System.FormatException
            ' A FormatException here comes from bound values that do not fit a control. If the
            ' user agrees, the bindings of top-level controls are removed and the form is shown
            ' again without data, then Cancel is returned.
            If MessageBox.Show(ex.Message & vbCr & vbCr & _
                    "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                    "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each c As Control In Me.Controls
                    c.DataBindings.Clear()
                Next
                Try
                    Me.Show()

                Catch exd As Exception
                    LogError.Write(exd, "ShowEntity:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            ' An out-of-memory error shows a hint about oversized notes or pictures, then falls
            ' through to return Cancel.
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel

    End Function
    ''' <summary>
    ''' Modeless counterpart of ShowEntityDialog for sub-entity items. With an item, the list
    ''' becomes the data source and the position moves to the item's key. Without an item, the
    ''' binding source keeps whatever it had. A missing list returns Abort before anything is shown.
    ''' </summary>
    Public Function ShowEntity(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult
        Try
            If SubEntityItem IsNot Nothing Then

                If SubEntityList IsNot Nothing Then
                    ' Replaces any earlier data source, unlike the Contact overload, which keeps
                    ' one that is already set.
                    Me.EntityBindingSource.DataSource = SubEntityList
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew

                ' The position is the index of the item's ID in the list, so the item must belong
                ' to it.
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                ' Forces bound controls to re-read the current item after the position change.
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            ' Errors while positioning are reported but do not stop the form from opening.
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Try


            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
            Dim iEventArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, iEventArgs)
            CalculateMathFunctions(MathMode.FormOpen)
            ' Esc triggers the control named ButtonCancelGallanex1 when the layout has one.
            CancelButton = ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me)

            Dim rtrn As System.Windows.Forms.DialogResult = DialogResult.Cancel
            Try
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                Me.BringToFront()
                Me.Activate()
                ' The navigation button is hidden in this modeless view before the form is shown
                ' owned by the host window.
                usrPanelNavBar.ACTShowNavigationButton = False
                Me.Show(CType(HostApplication, Form))
            Catch ex As Exception
                ' A failure while showing is reported as None instead of the default Cancel.
                rtrn = DialogResult.None
            End Try

            Return rtrn


        Catch ex As System.FormatException

            ' Same recovery as in ShowEntity(), except that the form is reopened modally after its
            ' bindings are removed.
            If MessageBox.Show(ex.Message & vbCr & vbCr & _
                    "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                    "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each c As Control In Me.Controls
                    c.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch exd As Exception
                    LogError.Write(exd, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As PermissionDeniedException
            ' A permission error shows its message and returns Cancel without opening the form.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel

        Catch ex As Exception

            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel

        End Try
        Return DialogResult.Cancel

    End Function
    ''' <summary>
    ''' Modal edit of a contact in a contact list. The list becomes the data source only when none
    ''' is set, but the position is still taken from the contact's index in this list. A missing
    ''' list returns Abort.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal Contact As Contact, ByVal ContactList As ContactList) As DialogResult
        Try
            If Contact IsNot Nothing Then

                If ContactList IsNot Nothing Then
                    If EntityBindingSource.DataSource Is Nothing Then Me.EntityBindingSource.DataSource = ContactList
                Else
                    LogError.Write(New Exception("Error: ContactList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = Contact.IsNew

                EntityBindingSource.Position = ContactList.IndexOfKey(Contact.ID)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Try


            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
            Dim iEventArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, iEventArgs)
            CalculateMathFunctions(MathMode.FormOpen)

            If HostApplication IsNot Nothing Then
                ' ShowDialog blocks until closed and returns the DialogResult left by the button
                ' handlers and closing handlers, for example OK after Save and Close.
                Return Me.ShowDialog(CType(HostApplication, Form))
            Else
                Return Me.ShowDialog()
            End If

        Catch ex As System.FormatException

            If MessageBox.Show(ex.Message & vbCr & vbCr & _
                    "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                    "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each c As Control In Me.Controls
                    c.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch exd As Exception
                    LogError.Write(exd, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel

        Catch ex As Exception

            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel

        End Try
        Return DialogResult.Cancel

    End Function
    ''' <summary>
    ''' Modal version of ShowEntity for sub-entity items; it also binds Esc to the layout's cancel
    ''' button and maps a failed ShowDialog to None.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult
        Try
            If SubEntityItem IsNot Nothing Then

                If SubEntityList IsNot Nothing Then
                    Me.EntityBindingSource.DataSource = SubEntityList
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew

                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Try


            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
            Dim iEventArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, iEventArgs)
            CalculateMathFunctions(MathMode.FormOpen)
            CancelButton = ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me)


            Dim rtrn As System.Windows.Forms.DialogResult = DialogResult.Cancel
            Try
                If HostApplication IsNot Nothing Then
                    rtrn = Me.ShowDialog(CType(HostApplication, Form))
                Else
                    rtrn = Me.ShowDialog()
                End If

            Catch ex As Exception
                rtrn = DialogResult.None
            End Try

            Return rtrn

        Catch ex As System.FormatException

            If MessageBox.Show(ex.Message & vbCr & vbCr & _
                    "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                    "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each c As Control In Me.Controls
                    c.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch exd As Exception
                    LogError.Write(exd, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel

        Catch ex As Exception

            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel

        End Try
        Return DialogResult.Cancel

    End Function

#End Region

#Region " EntityManager Methods "
    
    ''' <summary>
    ''' Restores the saved window placement for this form, entity and layout. Any error, such as a
    ''' non-numeric stored value, is ignored and leaves the default placement.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' For a form named frmEdit, entity INVOICE and a layout whose name part is Standard,
            ' the keys become frmEdit_INVOICE_Standard.X, .Y, .Width, .Height and .Maximized, so
            ' each layout keeps its own placement.
            Dim Name As String = Me.Name & "_" & EntityName & "_" & JustFileNameNoExt(CurrentLayoutFileName)
            ' An empty X value means no placement was ever saved for this key, so nothing is
            ' restored.
            If Preferences_Entity.GetValue(Name & ".X") <> String.Empty Then
                If Preferences_Entity.GetValue(Name & ".Maximized") = "TRUE" Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Else
                    ' Bounds are restored only when both stored X and Y are greater than zero; a
                    ' window saved at a zero or negative coordinate keeps its default placement.
                    If CInt(Preferences_Entity.GetValue(Name & ".X")) > 0 And CInt(Preferences_Entity.GetValue(Name & ".Y")) > 0 Then
                        Dim OldDesktopBounds As Rectangle = Me.DesktopBounds
                        Dim OldlocationPT As Point = Me.Location

                        Me.DesktopBounds = New Rectangle( _
                                            CInt(Preferences_Entity.GetValue(Name & ".X")), _
                                            CInt(Preferences_Entity.GetValue(Name & ".Y")), _
                                            CInt(Preferences_Entity.GetValue(Name & ".Width")), _
                                            CInt(Preferences_Entity.GetValue(Name & ".Height")))
                        Me.Location = New System.Drawing.Point( _
                                        CInt(Preferences_Entity.GetValue(Name & ".X")), _
                                        CInt(Preferences_Entity.GetValue(Name & ".Y")))
                        ' If the restored rectangle does not fit inside one screen's working area,
                        ' the earlier bounds and location are put back.
                        If Not (IsOnScreen(Me)) Then
                            Me.DesktopBounds = OldDesktopBounds
                            Me.Location = OldlocationPT

                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' True only when the form's whole rectangle lies inside the working area of a single screen.
    ''' With a working area of 0,0,1920,1040, a 300-pixel-wide form at X 1800 ends at 2100 and
    ''' fails; a form spanning two monitors fails on both.
    ''' </summary>
    Public Function IsOnScreen(ByVal form As Form) As Boolean
        Dim _screens() As Screen = Screen.AllScreens

        For Each screen As Screen In _screens
            Dim formRectangle As New Rectangle(form.Left, form.Top, form.Width, form.Height)
            If screen.WorkingArea.Contains(formRectangle) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Decides from DialogResult whether the close may go ahead. Abort refuses the close, and
    ''' Cancel is left to FormClosing. OK closes and runs the close events and close formulas, where
    ''' a handler may still refuse through Cancel. Any other result, such as None when the window's
    ''' close box is used, saves first and refuses the close if the save fails.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Try

            If (Me.DialogResult = DialogResult.Abort) Then
                e.Cancel = True
                Exit Sub
            ElseIf (Me.DialogResult = DialogResult.Cancel) Then
                ' The close events of a cancel are raised by FormClosing once it is confirmed.
                e.Cancel = False
                Exit Sub
            ElseIf (Me.DialogResult = DialogResult.OK) Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                Dim iEntityItemArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, iEntityItemArgs)
                CalculateMathFunctions(MathMode.FormClose)
                e.Cancel = iEntityItemArgs.Cancel
            Else
                ' A close without an explicit result saves first, so unsaved edits are either
                ' stored or keep the window open.
                If SaveChanges() Then
                    e.Cancel = False
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                    Dim iEntityItemArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
                    RaiseEvent EventFormClose(Me, iEntityItemArgs)
                    CalculateMathFunctions(MathMode.FormClose)
                    ' A handler of EventFormClose can keep the window open by setting Cancel on
                    ' the arguments.
                    e.Cancel = iEntityItemArgs.Cancel

                Else
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        ' The placement is written on every close attempt, including ones refused above.
        Try
            Dim Name As String = Me.Name & "_" & EntityName & "_" & JustFileNameNoExt(CurrentLayoutFileName)
            Preferences_Entity.SetValue(Name & ".X", Me.Location.X)
            Preferences_Entity.SetValue(Name & ".Y", Me.Location.Y)
            ' When a control named usrDesignerToolbar is on the form, 24 pixels are taken off the
            ' stored height; a 600-pixel form is saved as 576.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(Name & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(Name & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(Name & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(Name & ".Height", Me.Size.Height - 24)
            End If
            ' Stored as the strings "TRUE" or "FALSE", which the Load handler compares against
            ' "TRUE".
            Preferences_Entity.SetValue(Name & ".Maximized", IIf(Me.WindowState = Windows.Forms.FormWindowState.Maximized, "TRUE", "FALSE"))

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reacts only to DialogResult.Cancel. When the user declines, DialogResult becomes Abort, and
    ''' the other Closing handler turns that into a refused close; Abort is cleared once this close
    ''' is over.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' A first use with no ConfirmCancel value stores "FALSE", so by default a cancel closes
        ' without asking here. With "TRUE", a second question follows the one already asked by the
        ' navigation bar's cancel button.
        If Me.DialogResult = DialogResult.Cancel Then
            Dim myResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes

            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")

            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                myResult = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            ' An accepted cancel raises the close events, lets EventFormClose handlers refuse
            ' through Cancel, and then raises CustomSubEntityCancel with the current item. No
            ' formulas run and nothing is saved.
            If myResult = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                Dim iEntityItemArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, iEntityItemArgs)
                e.Cancel = iEntityItemArgs.Cancel
                Dim ea As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, ea)

            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Walks the top-level controls; UnBindControl recurses into their children.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            For Each c As Control In Me.Controls
                UnBindControl(c)
            Next

        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub
    ''' <summary>
    ''' Runs once per layout: the flag is set before binding starts, so a second call, or a call
    ''' after a failure, is skipped until LayoutChanged clears it.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True
            For Each c As Control In Me.Controls
                BindControl(c)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
     
    End Sub
    ''' <summary>
    ''' Prepares one control and its descendants. Context objects are injected into any control
    ''' exposing properties with the expected names. For a control with a non-empty ACTField,
    ''' validation and formula handlers are attached, the enabled state is set, and the named
    ''' property is data-bound to that field of the current item.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)


        Try

            ' Clears any error left on the control from an earlier binding.
            errorProvider1.SetError(cControl, "")


            ' Properties are found by name through TypeDescriptor, so any layout control type that
            ' exposes these names receives the context, whatever its class.
            If TypeDescriptor.GetProperties(cControl).Item("HostFramework") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, HostFramework)
            If TypeDescriptor.GetProperties(cControl).Item("HostApplication") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, HostApplication)
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            If TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            If TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            If TypeDescriptor.GetProperties(cControl).Item("EntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, EntityManager)
            If TypeDescriptor.GetProperties(cControl).Item("EntityName") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, EntityName)
            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then
                Dim sFieldName As String = String.Empty

                sFieldName = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)
                If sFieldName <> String.Empty Then

                    ' Clears the spell checker's ignore list for the custom text box so the new
                    ' record is checked afresh; failures are ignored.
                    If TypeOf (cControl) Is TextBoxGallanex Then
                        'spell ingore list.
                        Try
                            CType(Me.SpellChecker1, ISpellChecker).UnregisterIgnoreList(cControl)
                        Catch ex As Exception

                        End Try
                    End If
                    ' These raise the Shared CurrentFieldValidating and CurrentFieldValidated
                    ' events for every field control.
                    AddHandler cControl.Validated, AddressOf cControl_Validated
                    AddHandler cControl.Validating, AddressOf cControl_Validating

                    ' A field read by an active formula (1) or written by one (0) recalculates
                    ' after validation and takes the matching formula colour. Values -1, -8 and -9
                    ' attach nothing.
                    Select Case FieldCalculationType(sFieldName)
                        Case 1
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' The colour changes only while the control's background is white, so
                            ' a colour chosen in the layout is kept.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case Else

                    End Select
                    ' Held as a string and converted to Boolean where it is tested; the default
                    ' False is stored as the string "False".
                    Dim sBindable As String = False
                    If TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then
                        sBindable = TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)
                    End If
                    ' Binds the Text property unless the control names another one through
                    ' ACTPropertyName.
                    Dim sPropertyName As String = "Text"
                    If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then
                        sPropertyName = TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
                    End If

                    ' The create, edit and manager user-name fields are never bound, whatever the
                    ' control requests.
                    If sFieldName.ToUpper = "CREATEUSERNAME" Or sFieldName.ToUpper = "EDITUSERNAME" Or sFieldName.ToUpper = "MANAGERUSERNAME" Then
                        sBindable = False
                    End If

                    Dim bNameFound As Boolean = False
                    Dim bReadOnly As Boolean = False

                    ' Only custom-table and contact fields are looked up. For other host tables
                    ' bNameFound stays False, so no binding is made and only the enable rule below
                    ' applies.
                    Select Case HostTableName

                        Case ACTTableName.TBL_CUSTOM
                            Dim fDesriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
                            If fDesriptor IsNot Nothing Then
                                bNameFound = True
                                bReadOnly = fDesriptor.IsReadOnly
                            End If

                        Case ACTTableName.TBL_CONTACT
                            Dim fDesriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(HostFramework, sFieldName)
                            If fDesriptor IsNot Nothing Then
                                bNameFound = True
                                bReadOnly = fDesriptor.IsReadOnly
                            End If

                    End Select

                    ' A read-only field disables its control. A field that is not found enables a
                    ' control marked bindable.
                    If bNameFound Then

                        If bReadOnly Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        If sBindable Then
                            CObj(cControl).Enabled = True
                        End If
                    End If


                    ' A binding is made only for a bindable control whose field was found and
                    ' whose property name is not empty.
                    If sBindable And sPropertyName <> String.Empty And bNameFound Then

                        ' An existing binding is left alone. OnValidation writes the value back
                        ' when the control validates, and formatting is off.
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New Binding(sPropertyName, Me.EntityBindingSource, sFieldName, False, DataSourceUpdateMode.OnValidation))

                        End If
                    Else


                    End If
                End If


            End If


            ' Recurses so controls inside panels, tabs and group boxes are prepared the same way.
            If cControl.HasChildren Then
                For Each c As Control In cControl.Controls
                    BindControl(c)
                Next
            End If


        Catch ex As MutableEntities.MutableEntityMetaDataArgumentException
            ' A read-only field can't be bound, so its control is made read-only. Set late-bound,
            ' so the control type must expose a ReadOnly property.
            CObj(cControl).ReadOnly = True

        Catch ex As Exception

            LogError.Write(ex, "SetBinding")
        End Try

    End Sub
    ''' <summary>
    ''' Undoes BindControl before a layout is replaced. The injected context properties are set to
    ''' Nothing, the Validated and formula handlers are removed, and data bindings are cleared,
    ''' recursing into children.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)

        Try
            If TypeDescriptor.GetProperties(cControl).Item("HostFramework") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("HostApplication") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("EntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl).Item("EntityName") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, Nothing)


            Dim sFieldName As String = String.Empty
            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then

                sFieldName = TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)
                If sFieldName <> String.Empty Then
                    Dim bNameFound As Boolean = False


                    ' Only the Validated handlers are removed here; the Validating handler
                    ' attached by BindControl is not detached.
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated

                    Select Case FieldCalculationType(sFieldName)
                        Case 1
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case Else

                    End Select
                End If


            End If

            Dim sBindable As String = False
            If TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then sBindable = TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)

            Dim sPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then sPropertyName = TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
            If sFieldName IsNot Nothing Then
                If sFieldName.ToUpper = "CREATEUSERNAME" Or sFieldName.ToUpper = "EDITUSERNAME" Or sFieldName.ToUpper = "MANAGERUSERNAME" Then
                    sBindable = False
                End If
            End If

            ' A control whose field is found is hidden and, if the field is read-only, disabled; a
            ' bindable control with an unknown, non-empty field is disabled.
            If sFieldName IsNot Nothing Then
                Dim fDesriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
                If fDesriptor IsNot Nothing Then
                    cControl.Visible = False
                    If fDesriptor.IsReadOnly Then CObj(cControl).Enabled = False
                Else
                    If sFieldName <> String.Empty Then
                        If sBindable Then CObj(cControl).Enabled = False
                    End If
                End If
                If (cControl.DataBindings.Count > 0) Then cControl.DataBindings.Clear()
            End If

            If cControl.HasChildren Then
                For Each c As Control In cControl.Controls
                    UnBindControl(c)
                Next
            End If
        Catch ex As MutableEntities.MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False

        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try


    End Sub
    ''' <summary>
    ''' Classifies a field against the active formula rows by upper-case substring matching. It
    ''' returns 1 when a formula reads the field, 0 when a formula writes it, and -1 when neither
    ''' applies or the field is unknown. For example, a formula containing ".QTY" makes the field
    ''' with alias QTY a 1, and a row whose ResultField is TOTAL makes the field TOTAL a 0. Because
    ''' matching is by substring, ".QTY" also matches inside ".QTYMAX".
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Try

            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

            Dim fDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)
            If fDescriptor IsNot Nothing Then
                Dim thisRow As DataRow

                Dim MathFormula As Integer = -1
                For Each thisRow In oDSMathFunctions.Tables(0).Rows
                    ' Only rows marked both Active and ActiveFieldChanged classify a field. Each
                    ' matching row overwrites the value, so the last matching row in table order
                    ' decides, and within one row a write match overrides a read match.
                    If thisRow("Active") = True And thisRow("ActiveFieldChanged") = True Then

                        ' Without an alias, only the display name and column name are searched: as
                        ' ".name" in the formula, as a SETVALUE argument, or inside ResultField.
                        If fDescriptor.Alias = Nothing Then

                            If thisRow("Formula").ToUpper.indexof("." & fDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                MathFormula = 1
                            End If

                            If thisRow("Formula").ToUpper.indexof("." & fDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                MathFormula = 1
                            End If

                            If thisRow("Formula").ToUpper.indexof("SETVALUE(""" & fDescriptor.DisplayName.ToUpper.Trim & """") <> -1 Then
                                MathFormula = 0
                            End If

                            If thisRow("resultfield").toupper.indexof(fDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                MathFormula = 0
                            End If

                            If thisRow("ResultField").ToUpper.indexof(fDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                MathFormula = 0
                            End If

                        Else

                            ' With an alias, ".ALIAS" and "[ALIAS]" also count as reads, and a
                            ' quoted display name counts as a write when the formula calls
                            ' SETVALUE anywhere.
                            If thisRow("Formula").ToUpper.indexof("." & fDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                MathFormula = 1
                            End If
                            If thisRow("Formula").ToUpper.indexof("[" & fDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then
                                MathFormula = 1
                            End If
                            If thisRow("Formula").ToUpper.indexof("." & fDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                MathFormula = 1
                            End If
                            If thisRow("Formula").ToUpper.indexof("." & fDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                MathFormula = 1
                            End If

                            If thisRow("Formula").ToUpper.indexof("SETVALUE(""" & fDescriptor.DisplayName.ToUpper.Trim & """") <> -1 Then
                                MathFormula = 0
                            End If
                            If thisRow("Formula").ToUpper.indexof("""" & fDescriptor.DisplayName.ToUpper.Trim & """") <> -1 And thisRow("Formula").ToUpper.indexof("SETVALUE(") <> -1 Then
                                MathFormula = 0
                            End If


                            If thisRow("ResultField").ToUpper.indexof(fDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                MathFormula = 0
                            End If
                            If thisRow("ResultField").ToUpper.indexof(fDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                MathFormula = 0
                            End If
                            If thisRow("ResultField").ToUpper.indexof(fDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                MathFormula = 0
                            End If

                        End If

                    Else
                        ' Inactive rows only mark a still-unclassified field: -9 when the formula
                        ' mentions it and -8 when ResultField does. A later active match can
                        ' overwrite either value, and BindControl attaches nothing for them.
                        If MathFormula = -1 Then
                            If thisRow("Formula").ToUpper.indexof("." & fDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                MathFormula = -9
                            End If
                            If thisRow("ResultField").ToUpper.indexof(fDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                MathFormula = -8
                            End If
                        End If

                    End If
                Next

                Return MathFormula

            Else

                Return -1

            End If

        Catch ex As Exception

            ' Any error while reading the rows is treated as "not a formula field".
            Return -1

        End Try

    End Function

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim breakpointOFALL As String = "D"

    End Sub
    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim breakpointOFALL As String = "D"

    End Sub
    ''' <summary>
    ''' Fires on every position change, including those caused by navigation, new items and removal,
    ''' and passes the new current item as the sender.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged

        Try

            Dim ea As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
            RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, ea)

        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try


    End Sub
    Sub cControl_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ea As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, ea)


    End Sub
    Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ea As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidated(sender, ea)
    End Sub
    ''' <summary>
    ''' Public route to the save routine; the Boolean argument is not read.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function
    ''' <summary>
    ''' Returns True when the caller may go on (move, close or add), False when the user must stay
    ''' on the record. Steps in order: check for a current item, require a linked record, validate,
    ''' let BeforeSave handlers veto, update unless the form is cancelling, raise
    ''' CustomSubEntitySave, then clear the dirty flag.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            If EntityBindingSource.Current Is Nothing Then
                MessageBox.Show("Error saving record. The EntityBindingSource current record was not found.", "Impact", MessageBoxButtons.OK)
                ' With no current item there is nothing to save, so True is returned after the
                ' message and callers proceed.
                Return True
            End If
            ' The item must be linked to at least one contact, company, group or opportunity for
            ' the current layout; all four lookups returning Nothing blocks the save.
            If EntityBindingSource.Current.GetContacts(Me.CurrentLayoutFileName) Is Nothing And EntityBindingSource.Current.GetCompanies(Me.CurrentLayoutFileName) Is Nothing And EntityBindingSource.Current.GetGroups(Me.CurrentLayoutFileName) Is Nothing And EntityBindingSource.Current.GetOpportunities(Me.CurrentLayoutFileName) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' Form.Validate validates the control that has focus, which also pushes its value
            ' through its OnValidation binding before the update.
            If Me.Validate Then

                Dim ea As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, ea)

                If ea.Cancel = False Then
                    If Not Preferences_Entity Is Nothing Then
                        ' Without entity preferences, or while the dialog result is Cancel, the
                        ' item is not updated, yet the save event is still raised and True
                        ' returned.
                        If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                            EntityBindingSource.Current.Update()
                        End If
                    End If
                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, ea)

                    Me.isDirty(EntityBindingSource.Current) = False
                    Return True
                Else
                    ' Setting the flag to True raises CustomSubEntityIsDirty, so listeners learn
                    ' that the record still holds unsaved changes.
                    Me.isDirty(EntityBindingSource.Current) = True     'fire off event handler
                    Return False
                End If
            Else
                Dim ErrorMessages As String = ""
                Dim cterl As Control

                ' Only the error text of top-level controls is collected; errors on controls
                ' nested in containers do not appear in the list.
                For Each cterl In Controls
                    If Len(errorProvider1.GetError(cterl)) > 0 Then
                        ErrorMessages = ErrorMessages & errorProvider1.GetError(cterl) & ControlChars.Cr & ControlChars.Cr
                    End If
                Next

                If Len(ErrorMessages) = 0 Then

                Else
                    MessageBox.Show(ErrorMessages, "List Of Errors")
                End If
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & _
                        "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False


        Catch ex As Exception
            Dim ErrMessage As String = ex.Message
            ' The inner exception's message is appended, since a wrapper's own message may say
            ' little about the cause.
            If Not ex.InnerException Is Nothing Then
                ErrMessage = ErrMessage & vbCr & vbCr & ex.InnerException.Message
            End If
            MessageBox.Show(ErrMessage, "Error saving record.", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "SaveChanges")

            Return False
        End Try

    End Function
#Region "ControlDescription"
    ''' <summary>
    ''' Puts an error message on every control whose binding in the given binding manager points at
    ''' the named data member. With "Amount", each control bound to Amount shows the message, and an
    ''' empty message clears it. Errors are logged.
    ''' </summary>
    Public Shared Sub BindErrorToControl( _
        ByVal pBindingBase As BindingManagerBase, _
        ByVal pErrorProvider As ErrorProvider, _
        ByVal pstrDataSourcePropertyName As String, _
        ByVal pstrErrorMessage As String _
    )
        Try

            For Each aBinding As Binding In pBindingBase.Bindings
                If aBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(aBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try


    End Sub


#End Region

    Public Sub RefreshUI()
        ' Makes bound controls re-read the current item, for example after code changed it outside
        ' the controls.
        Me.EntityBindingSource.ResetCurrentItem()
    End Sub
    ''' <summary>
    ''' Must run after the layout is loaded, since the bar is found among the loaded controls;
    ''' assigning the WithEvents field reconnects the button handlers.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrPanelNavBar = CType(FindNavBar, usrPanelNavBarV2)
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
    ''' Searches only top-level controls. An existing usrPanelNavBarV2 is returned as is. If an
    ''' older usrPanelNavBar is found instead, it is hidden and a new bar is docked at the top in
    ''' its place. With neither present, Nothing is returned and the navigation handlers stay
    ''' inactive.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            For Each oControl As Control In Me.Controls
                If TypeOf oControl Is usrPanelNavBarV2 Then
                    Return oControl
                End If
            Next
            For Each oControl As Control In Me.Controls
                If TypeOf oControl Is usrPanelNavBar Then
                    oControl.Visible = False
                    Dim cNavBar As Control = New usrPanelNavBarV2
                    cNavBar.Dock = DockStyle.Top
                    Me.Controls.Add(cNavBar)
                    Return cNavBar
                End If
            Next
        Catch ex As Exception
            ' Errors are rethrown with the message only; NavBarAdd catches and logs them.
            Throw New ACTCustomException("FindNavBar: " & ex.Message)
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Saves first, because the designer edits the layout of this open form; a failed save leaves
    ''' the designer closed. After the designer closes, settings are backed up, formulas are
    ''' reloaded in case they changed, and the form is rebuilt from the current layout file.
    ''' </summary>
    Private Sub OpenDesigner()


        Try

            If SaveChanges() Then
                NavBarRemove()

                Dim DesignerShell As New DesignerShell(CurrentLayoutFileName, Me, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)
                Try
                    DesignerShell.ShowDialog(CType(HostApplication, Form))

                    Try
                        Backup.BackupImpactSettings(HostFramework)
                    Catch ex As Exception
                        LogError.Write(ex, "SavePreferences:BackupImpactSettings")
                    End Try

                Catch ex As IO.FileLoadException
                    ' The first 31 characters are exactly "Could not load file or assembly". A
                    ' message shorter than 31 characters makes Substring throw, and that error is
                    ' logged by the outer handler.
                    If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        ' When the missing assembly exists in the framework folder for the running
                        ' runtime version but not in the Plugins folder, the user may copy it
                        ' there; a restart is then needed to load it.
                        Dim fNameDotNet As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        Dim fNamePlugIn As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        If File.Exists(fNameDotNet) Then
                            If Not File.Exists(fNamePlugIn) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    File.Copy(fNameDotNet, fNamePlugIn)
                                    If File.Exists(fNamePlugIn) Then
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
                DesignerShell.Dispose()
                ' Reloaded unconditionally so field classification and recalculation use any
                ' formulas changed in the designer.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
                LayoutChanged(CurrentLayoutFileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try


    End Sub
    ''' <summary>
    ''' Passes the binding source and the entity's layout folder to the bar. The open-parent menus
    ''' are enabled only when the current item has both a parent ID and a parent entity name. The
    ''' designer menu appears only for users allowed to modify the database. Any error is ignored.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If usrPanelNavBar Is Nothing Then Exit Sub
            usrPanelNavBar.UpdateNavBar(EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)
            Dim parentID As String = String.Empty
            Dim parentName As String = String.Empty
            If EntityBindingSource IsNot Nothing Then
                If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                    parentID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
                End If
                If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                    parentName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
                End If
                If parentID = String.Empty Or parentName = String.Empty Then
                    usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                End If
            End If

            If CanUserModifyDatabase(HostFramework) Then
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closes with OK only after a successful save; the Closing handler then runs the close events
    ''' and formulas without saving again.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try

    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Validates the focused control first, then spell-checks each top-level custom text box after
    ''' clearing its ignore list; text boxes inside containers are not reached.
    ''' </summary>
    Private Sub BtnSpellClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSpellClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Me.FindForm.Validate()
            For Each c As Control In Me.Controls
                If TypeOf c Is CustomControls.TextBoxGallanex Then
                    Try
                        'spell ingore list.
                        CType(Me.SpellChecker1, ISpellChecker).UnregisterIgnoreList(c)
                        Me.SpellChecker1.Check(c)
                    Catch ex As Exception

                    End Try
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BtnSpellClick_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Each navigation button saves first and moves only when the save returns True, so a failed
    ''' validation or a vetoed save keeps the user on the record.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnFirstClick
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
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnBackClick
        Cursor.Current = Cursors.WaitCursor
        Try
            ' The True argument has no effect; this passes through the public overload to the same
            ' save.
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnNextClick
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
    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnLastClick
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
    ''' Asks before deleting, removes the item from the binding source and reports it to
    ''' CustomSubEntityDelete handlers. The item that becomes current afterwards is updated and
    ''' shown; if none is left, the form closes.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The deleted item is kept, so CustomSubEntityDelete handlers receive it, not the
                ' neighbouring item that is current after Remove.
                Dim deletedItem As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(deletedItem)
                Dim ea As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(deletedItem, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(deletedItem, ea)

                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current item, then adds a new one that inherits the current item's linked
    ''' contacts, companies, groups and opportunities. The new item gets its default values and is
    ''' made current by locating its ID in the data source, and CustomSubEntityNew is raised. A
    ''' current item must exist, because the links are read from it before AddNew.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As EventArgs) Handles usrPanelNavBar.btnNewClick

        Try

            If SaveChanges() Then
                Dim ContactList As ContactList = EntityBindingSource.Current.getContacts(Nothing)
                Dim CompanyList As CompanyList = EntityBindingSource.Current.getCompanies(Nothing)
                Dim GroupList As GroupList = EntityBindingSource.Current.getGroups(Nothing)
                Dim OpportunityList As OpportunityList = EntityBindingSource.Current.getOpportunities(Nothing)

                ' AddNew appends the new item to the data source; SubEntityItemAddDefaultValues
                ' then fills it using the same context this form holds.
                Dim oCustomSubEntity As CustomSubEntityGallanex = EntityBindingSource.AddNew
                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, EntityName, _
                                                              EntityManager, EntityBindingSource, ParentEntityManager, _
                                                              ParentEntityItem, Nothing, _
                                                              ContactList, CompanyList, GroupList, OpportunityList, _
                                                              Preferences_Entity, PreferencesNetwork, CurrentLayoutFileName, String.Empty, String.Empty, oCustomSubEntity)
                ' The data source is indexed late-bound, so it must expose Count and an indexer
                ' whose items have ID. The first index whose ID equals the new item's ID becomes
                ' the position.
                Dim MaxCounter As Integer = EntityBindingSource.DataSource.Count - 1
                For I As Integer = 0 To MaxCounter

                    If oCustomSubEntity.ID = EntityBindingSource.DataSource(I).ID Then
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

                ' Raised only when the save succeeded and the new item was added.
                Dim ea1 As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityNew(EntityBindingSource.Current, ea1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Validates, refreshes controls attached to custom tables, runs every formula row, and saves;
    ''' the bar is refreshed only after a successful save.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            Cursor.Current = Cursors.WaitCursor
            If Me.Validate() Then
                RefreshAll()
                CalculateMathFunctions(MathMode.All)
                If SaveChanges() Then UpdateNavBar()
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Confirms, then closes with Cancel. FormClosing may ask again when ConfirmCancel is TRUE, and
    ''' a "No" there refuses the close through Abort.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Prints a preview of the form's client area. The navigation bar and designer toolbar are
    ''' hidden and the background made white for the capture; the Finally block restores the
    ''' toolbar, the bar's visibility and the original colour even if printing fails.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Dim thisBGC As Color = Me.BackColor
        Try

            Dim Landscape As Boolean = False
            Try
                ' On first use the landscape preference is stored as TRUE; any other stored value
                ' prints in portrait.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                Landscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
            End Try

            ' Margins are in hundredths of an inch, so 30 on each side is 0.3 inch.
            Dim margins As New Printing.Margins(30, 30, 30, 30)

            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = margins
            PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = Landscape
            Me.usrPanelNavBar.Visible = False
            Me.usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If
            Me.BackColor = System.Drawing.Color.White
            ' Lets the form repaint with the hidden toolbars and white background before the image
            ' is taken.
            Application.DoEvents()
            PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        Finally
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
            End If
            Me.usrPanelNavBar.Visible = True

            Me.BackColor = thisBGC
        End Try


    End Sub
    ''' <summary>
    ''' Validates, then opens the print dialog for the current item. The first linked contact,
    ''' company and group, if any, are passed as the records to print with, and empty or missing
    ''' lists give Nothing.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            If Me.Validate() = True Then

                Dim CustomSubEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim CustomSubEntityManagerD As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                Dim Person As Contact = Nothing
                Dim Company As Company = Nothing
                Dim Group As Group = Nothing

                Dim ContactList As ContactList = Nothing
                Dim CompanyList As CompanyList = Nothing
                Dim GroupList As GroupList = Nothing

                ContactList = EntityBindingSource.Current.GetContacts(Me.CurrentLayoutFileName)
                CompanyList = EntityBindingSource.Current.GetCompanies(Me.CurrentLayoutFileName)
                GroupList = EntityBindingSource.Current.GetGroups(Me.CurrentLayoutFileName)

                If ContactList IsNot Nothing Then
                    If ContactList.Count > 0 Then
                        Person = ContactList(0)
                    End If
                End If

                If CompanyList IsNot Nothing Then
                    If CompanyList.Count > 0 Then
                        Company = CompanyList(0)
                    End If
                End If

                If GroupList IsNot Nothing Then
                    If GroupList.Count > 0 Then
                        Group = GroupList(0)
                    End If
                End If


                Dim dialogPrint As frmDialogPrintEntity = New frmDialogPrintEntity(HostApplication, HostFramework, _
                                                                          EntityViewMode, EntityTabMode, ACTTableName.TBL_CUSTOM, String.Empty, _
                                                                          Nothing, EntityBindingSource.Current, EntityManager, _
                                                                          ParentEntityItem, ParentEntityManager, CustomSubEntityList, CustomSubEntityManagerD, Nothing, Nothing, Person, Company, Group, PreferencesNetwork, _
                                                                          Preferences_Entity, 0, 0, 0)


                dialogPrint.ShowDialog()
                dialogPrint.Dispose()
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try


    End Sub
    ''' <summary>
    ''' Reads the parent's ID and entity name from the current item's ParentEntityID and
    ''' ParentEntityName fields. The parent is opened in its own editor through the parent entity's
    ''' manager. The ID must be a GUID string; another format throws in the Guid constructor, and
    ''' the error is logged.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim parentID As String = String.Empty
            Dim parentName As String = String.Empty

            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                parentID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                parentName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
            End If
            If parentID = String.Empty Or parentName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, parentName)
                Dim SubEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentID), SubEntityManager)
                If SubEntityItem IsNot Nothing Then
                    CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, SubEntityItem, Nothing, SubEntityManager)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try

    End Sub
    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        ' Drop-down values are file names only; the path is built from the entity's folder under
        ' the workgroup Toolkit folder.
        LayoutChanged(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
    End Sub

    ''' <summary>
    ''' Rebuilds the form from another layout. Current controls are unbound and disposed, the
    ''' binding guard is reset, and the new layout is populated with its navigation bar. A path that
    ''' fails CurrentLayoutFileExists leaves the form unchanged.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)

        Try

            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                Cursor.Current = Cursors.WaitCursor
                Me.CurrentLayoutFileName = LayoutFileNameAndPath
                UnBindControls()
                ' Disposing a control takes it out of its parent's collection, so the loop runs
                ' from the last index down to keep the remaining indices valid.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next
                Me.Controls.Clear()
                ' A white panel fills the emptied form and is brought to the front before the new
                ' layout is built, then removed and disposed.
                Dim thisPanel As New Windows.Forms.Panel
                thisPanel.BackColor = Color.White
                Me.Controls.Add(thisPanel)
                thisPanel.Dock = DockStyle.Fill
                thisPanel.Visible = True
                thisPanel.BringToFront()
                BindingsControlsCompleted = False
                PopulateControls()
                NavBarAdd()
                UpdateNavBar()

                Me.Controls.Remove(thisPanel)
                thisPanel.Dispose()
                Cursor.Current = Cursors.Default
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Asks each control attached to a custom table, at any depth, to refresh itself; other
    ''' controls are left alone.
    ''' </summary>
    Public Sub RefreshAll()
        Try
            For Each CControl As Control In Me.Controls
                RefreshControl(CControl)
            Next

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshAll")
        End Try
    End Sub
    Private Sub RefreshControl(ByVal cControl As Control)
        Try
            If TypeOf (cControl) Is CustomControls.AttachedToCustomTable Then
                CType(cControl, CustomControls.AttachedToCustomTable).RefreshUI()
            End If
            If cControl.HasChildren Then
                For Each c As Control In cControl.Controls
                    RefreshControl(c)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshControl")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the formula rows if needed and runs the routine chosen by Mode for the current item.
    ''' If the formula code cannot load an assembly or file, an error form is shown. Confirming that
    ''' form with OK sets the entity's formula language preference to C#.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me, PreferencesNetwork)

                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me, PreferencesNetwork)

                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me, PreferencesNetwork)

                Case MathMode.All
                    Dim thisRow As DataRow
                    For Each thisRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, thisRow, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me, PreferencesNetwork)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frmErrorVBShow As New Gallanex.Common.Utilities.frmErrorVB(ex, "RunMath_Contact")
                If frmErrorVBShow.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Validated handler attached by BindControl to formula fields. It finds the validated
    ''' control's ACTField and passes that field's descriptor with the current item to
    ''' Math.CalculateValueChanged. Senders without ACTField are ignored.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim sFieldName As String = String.Empty
            If TypeDescriptor.GetProperties(sender).Item("ACTField") Is Nothing Then
                Exit Sub
            Else
                sFieldName = TypeDescriptor.GetProperties(sender).Item("ACTField").GetValue(sender)
            End If
            If sFieldName Is Nothing Then Exit Sub
            Dim FieldDescriptor As Object = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
            Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, FieldDescriptor, ACTTableName.TBL_CUSTOM, Me, PreferencesNetwork)


        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frmErrorVBShow As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If frmErrorVBShow.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If

        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

        'spell check the whole page.
        For Each c As Control In Me.Controls
            If TypeOf c Is CustomControls.TextBoxGallanex Then
                Try
                    Me.SpellChecker1.Check(c)
                Catch ex As Exception

                End Try
            End If
        Next

    End Sub

End Class
