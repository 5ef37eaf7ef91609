' A partial form class that edits one record of a custom sub-entity held in a BindingSource. It
' builds its controls from a designer layout file and binds each control that names a field
' through an ACTField property. The constructor stores the hosts, managers and preferences,
' prepares spell checking, builds the layout, then finds and refreshes the navigation bar. The
' ShowEntity and ShowEntityDialog overloads position the BindingSource on the chosen item, raise
' the open events, run form-open formulas and show the form. Navigation buttons call SaveChanges
' before moving, creating, recalculating or opening the designer, and the two Closing handlers use
' DialogResult to decide whether to save, discard or stay open. Formula work reads math rows
' cached in oDSMathFunctions, and FieldCalculationType uses them to choose which controls
' recalculate when they are validated.
Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

Partial Public Class frmContactEditGallanex

    Private DictionaryPath As String = Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\Dictionaries\"
    ''' <summary>
    ''' The spell checker is created with the form. The shared dictionary storage is created later
    ''' in the constructor and only outside design mode, so SharedDictionaryStorage1 stays Nothing
    ''' until the constructor reaches that block.
    ''' </summary>
    Protected WithEvents SpellChecker1 As New DevExpress.XtraSpellChecker.SpellChecker
    Protected WithEvents SharedDictionaryStorage1 As DevExpress.XtraSpellChecker.SharedDictionaryStorage
    Protected SpellOptions1 As New DevExpress.XtraSpellChecker.OptionsSpelling

    ''' <summary>
    ''' Selects which formula pass CalculateMathFunctions runs: the field-changed pass, the
    ''' form-open pass, the form-close pass, or All, which feeds every math row to the row
    ''' calculator one at a time in table order.
    ''' </summary>
    Public Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum
    ''' <summary>
    ''' Every event below is Shared. A handler attached once hears these events from every open
    ''' instance of this form, and the sender and CustomEntityItemEventArgs are the only way to tell
    ''' which form and item raised them. Handlers stay attached after a form closes until they are
    ''' removed.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    ''' <summary>
    ''' These events are declared with plain EventArgs. EventFormOpen and EventFormClose are raised
    ''' with a CustomEntityItemEventArgs that also carries Preferences_Entity, and a close listener
    ''' can set its Cancel to keep the form open.
    ''' </summary>
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler
    ''' <summary>
    ''' EntityName returns this only when HostTableName is none of the contact, company, group or
    ''' opportunity tables. It starts empty.
    ''' </summary>
    Dim _EntityName As String = String.Empty
    Friend _HostFramework As Act.Framework.ActFramework
    Friend _HostApplication As Object
    Friend HostTableName As ACTData.ACTTableName
    ''' <summary>
    ''' Per-entity view preferences (window placement, formula language) and wider preferences
    ''' (ConfirmCancel, QuickPrintLandscape, formula colours, math rows). The constructor creates
    ''' either one when the caller passes Nothing.
    ''' </summary>
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' A single tip component that Tooltip_MouseHover reuses for every hover popup on this form.
    ''' </summary>
    Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the button handlers follow whatever bar
    ''' NavBarAdd assigns. Reassigning the field detaches the handlers from the old bar and attaches
    ''' them to the new one, and Nothing leaves them attached to no bar.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' WithEvents so that CurrentChanged, DataError and DataMemberChanged reach the handlers below.
    ''' Setting the field to Nothing, as ClearEntityBindingSource does, detaches all three.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    ''' <summary>
    ''' This form passes the view mode on unchanged to the default-value, print and open-parent
    ''' helpers and does not branch on it itself.
    ''' </summary>
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
        Get
            Return _EntityViewMode
        End Get
    End Property
    ''' <summary>
    ''' Defaults to View until the constructor stores the caller's mode.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.View
    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
        Get
            Return _EntityTabMode
        End Get
    End Property
    ''' <summary>
    ''' Defaults to showing primary tabs only until the constructor stores the caller's mode.
    ''' </summary>
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.ShowPrimaryTabsOnly
    ''' <summary>
    ''' Manager of the edited custom entity. It supplies field descriptors by alias for binding,
    ''' formula lookup and parent-field reads, and its ManagedEntity gives the form title and
    ''' GetEntityName.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The item that owns the edited record when the record was opened from another record's list.
    ''' It is copied into every event argument and into each control that exposes a ParentEntityItem
    ''' property.
    ''' </summary>
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    ''' <summary>
    ''' Set True after a delete leaves another record current.
    ''' </summary>
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Guard that lets SetBinding walk the controls only once per layout. LayoutChanged resets it
    ''' to False before rebuilding; without that reset, the new layout's controls would get no
    ''' bindings or handlers.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    ''' <summary>
    ''' Backing value for isDirty. SaveChanges clears it after a successful save and sets it when a
    ''' BeforeSave listener cancels.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Set from the item's IsNew when a ShowEntity or ShowEntityDialog overload positions on it.
    ''' GetIsNew reports it.
    ''' </summary>
    Friend _isNew As Boolean = False
    Dim _ParentEntityForm As frmSubEntityItemEditGallanex

    ''' <summary>
    ''' Shared by every instance, so assigning Activity from one form changes the value that all
    ''' other open forms read.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity

    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            _Activity = Value
            If Not _Activity Is Nothing Then
            End If
        End Set
    End Property

    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Math rows for this entity. FieldCalculationType or CalculateMathFunctions loads them on
    ''' first use, and OpenDesigner reloads them after the designer closes. Only the first table of
    ''' the set is read.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Created at the end of construction. If creation throws, the error is logged and the field
    ''' stays Nothing.
    ''' </summary>
    Private Compiler As Gallanex.Common.Utilities.CompilerDynamicVB
    ''' <summary>
    ''' Proper-cases the managed entity's name, so it needs EntityManager to be set. Unlike
    ''' EntityName, it never uses the table-name switch.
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
    ''' Returns the BindingSource's current item, which is Nothing when the list is empty.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return Me.EntityBindingSource.Current
    End Function
    Public Function GetEntityBindingSource() As BindingSource
        Return Me.EntityBindingSource
    End Function
    ''' <summary>
    ''' Setting the WithEvents field to Nothing also detaches the CurrentChanged, DataError and
    ''' DataMemberChanged handlers from the old source.
    ''' </summary>
    Public Sub ClearEntityBindingSource()
        Me.EntityBindingSource = Nothing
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
    Public Function GetHostFramework() As Act.Framework.ActFramework
        Return Me.HostFramework
    End Function
    ''' <summary>
    ''' Converts the Object-typed host to ActApplication at run time. A host of any other type
    ''' raises InvalidCastException here.
    ''' </summary>
    Public Function GetHostApplication() As Act.UI.ActApplication
        Return Me.HostApplication
    End Function

    Public Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As Object)
            _HostApplication = Value
        End Set
    End Property
    Public Property HostFramework() As Act.Framework.ActFramework
        Set(ByVal Value As Act.Framework.ActFramework)
            _HostFramework = Value
        End Set
        Get
            Return _HostFramework
        End Get
    End Property
    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function
#Region "IsDirty Handling"
    ''' <summary>
    ''' The object argument is used only as the event sender. Setting True raises
    ''' CustomSubEntityIsDirty with the current item. Setting either value copies the flag to the
    ''' navigation bar when one has been found. Reading ignores the argument.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Set(ByVal Value As Boolean)
            _isDirty = Value
            If Value Then
                Dim e As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, e)
            End If
            If Me.usrPanelNavBar IsNot Nothing Then Me.usrPanelNavBar.isDirty = Value
        End Set
        Get
            Return _isDirty
        End Get
    End Property
#End Region
    Private Property NeedToRefreshList() As Boolean
        Set(ByVal Value As Boolean)
            _NeedToRefreshList = Value
        End Set
        Get
            Return _NeedToRefreshList
        End Get
    End Property
    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = Value
        End Set
        Get
            Return _EntityGridEx
        End Get
    End Property
    ''' <summary>
    ''' For the four fixed tables the name is a constant such as CONTACT, and the stored _EntityName
    ''' is ignored. Any other table, including the custom one, falls back to the stored value. This
    ''' name keys descriptors, preferences, math rows, the form icon and the layout folder
    ''' throughout the class.
    ''' </summary>
    Public Property EntityName() As String
        Get
            Select Case HostTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    Return "CONTACT"
                Case ACTData.ACTTableName.TBL_COMPANY
                    Return "COMPANY"
                Case ACTData.ACTTableName.TBL_GROUP
                    Return "GROUP"
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Return "OPPORTUNITY"
            End Select
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    ''' <summary>
    ''' Prefers the manager's display name. Only without a manager does it fall back to the raw
    ''' stored name, not to the EntityName switch.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Not Me.EntityManager Is Nothing Then
                Return Me.EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property
    Private Property EntityDescriptor() As CustomEntityDescriptor
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
        Get
            Return _EntityDescriptor
        End Get
    End Property
    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
        Get
            Return _EntityManager
        End Get
    End Property
    Private Property EntityBindingSource() As BindingSource
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
        Get
            Return _EntityBindingSource
        End Get
    End Property
    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Set(ByVal Value As CustomSubEntityGallanex)
            _ParentEntityItem = Value
        End Set
        Get
            Return _ParentEntityItem
        End Get
    End Property
    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = Value
        End Set
        Get
            Return _ParentEntityManager
        End Get
    End Property
    Private Property ACTTable() As String
        Set(ByVal Value As String)
            _ACTTable = Value
        End Set
        Get
            Return _ACTTable
        End Get
    End Property
    Private CurrentLayoutFileName As String = String.Empty
    ''' <summary>
    ''' Keeps the previous layout when the new file neither exists nor gets created by
    ''' CurrentLayoutFileExists. It only records the name and does not reload the controls.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the file exists. Otherwise it constructs a DesignerShell for that path and
    ''' checks again, so a layout file written while the shell is constructed counts as existing.
    ''' Any exception is logged and the answer is False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If System.IO.File.Exists(CurrentLayoutFileName) Then
                Return True
            Else
                If Not IO.File.Exists(CurrentLayoutFileName) Then
                    ' The shell gets the constant CONTACT as its entity argument, while the
                    ' descriptor it receives comes from EntityName. The instance is not kept, and
                    ' this code never shows it.
                    Dim Designer As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm(), "CONTACT", Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), True, True)
                End If
                If System.IO.File.Exists(CurrentLayoutFileName) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Attaches the hover-tip handler to each added control and, through recursion with a new
    ''' ControlEventArgs, to every descendant present at that moment. Each recursive call also runs
    ''' the base method, so the form's ControlAdded event is raised for nested controls as well as
    ''' direct ones.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren Then
            For Each control As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(control))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub
    ''' <summary>
    ''' Builds a tip entirely through late binding, because controls from layout files share no
    ''' common type. A control without a tooltip or actfield property throws MissingMemberException,
    ''' and each catch moves the search one level up to the parent and then the grandparent. Any
    ''' other failure ends silently with no tip.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim sstTip As New Janus.Windows.Common.SuperTipSettings
            Try
                sstTip.Text = sender.tooltip
            Catch ex As Exception
                Try
                    sstTip.Text = sender.parent.tooltip
                Catch ex2 As Exception
                    Try
                        If sender.parent.parent IsNot Nothing Then
                            sstTip.Text = sender.parent.parent.tooltip
                        End If
                    Catch ex3 As Exception 'do nothing...no tip available
                    End Try
                End Try
            End Try
            Try
                sstTip.HeaderText = sender.actfield
                ' An actfield that exists but is empty falls back to the control's Name. A missing
                ' actfield instead tries the parent's actfield and then the grandparent's.
                If sstTip.HeaderText = String.Empty Then
                    Try
                        sstTip.HeaderText = sender.name
                    Catch ex1 As Exception
                    End Try
                End If
            Catch ex As Exception
                Try
                    sstTip.HeaderText = sender.parent.actfield
                Catch ex2 As Exception
                    Try
                        If sender.parent.parent IsNot Nothing Then
                            sstTip.HeaderText = sender.parent.parent.actfield
                        End If
                    Catch ex3 As Exception
                    End Try
                End Try
            End Try
            ' Without text nothing appears, even when a header was found. The tip is shown at the
            ' current cursor position.
            If sstTip.Text <> String.Empty Then
                sstTip.WordWrap = True
                sstTip.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.NotificationWithSubtitle
                janusSuperTip1.Show(sstTip, Cursor.Position, 5000)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. The hosts and table name are stored before EntityDescriptor because
    ''' EntityName depends on HostTableName. Preferences are completed before PopulateControls
    ''' because binding reads PreferencesNetwork for math rows and formula colours. A failure while
    ''' storing state or building preferences is rethrown, so the caller gets the exception instead
    ''' of a form. Spell-check, compiler and icon failures are only logged.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As ACTData.ACTTableName, ByVal cContact As Contact, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, ByVal Preferences_Entity As Preferences_View, ByVal Preferences As Preferences_Impact, ByVal CurrentLayoutFileName As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            Me.EntityBindingSource = cBindingSource
            Me.EntityManager = cEntityManager
            ' EntityName is computed from HostTableName at this point, so this must follow the
            ' table-name assignment.
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName)
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            ' Only an existing or creatable layout is stored. Otherwise CurrentLayoutFileName
            ' stays empty, so a bad path such as a deleted Sales.xml makes PopulateControls report
            ' that no file name was passed, rather than that the file is missing.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If
            ' The error provider watches the same data source and member as the BindingSource, so
            ' errors reported by the bound items can appear beside their controls. It blinks on
            ' every error.
            If Not Me.EntityBindingSource Is Nothing Then
                Me.errorProvider1.DataSource = EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            End If
            ' Per-user folder under the Personal special folder. It is passed as the first
            ' argument to both preference constructors.
            Dim DesignToolkitPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"

            ' The workgroup folder of the open database. The shared-preference fallback, the
            ' layout folders and the form icon all sit under its Toolkit subfolder.
            Dim NetworkPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
            ' PreferencesNetwork is built first because the entity preferences are constructed
            ' from its SharedPreferences.
            If Me.PreferencesNetwork Is Nothing Then Me.PreferencesNetwork = New Preferences_Impact(DesignToolkitPath, NetworkPath, HostFramework.CurrentDatabase)
            ' When the shared preference folder is missing, it falls back to Gallanex\Toolkit
            ' under the workgroup path.
            If Not IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) Then
                Me.PreferencesNetwork.PreferenceFolderShared = NetworkPath + "\Gallanex\Toolkit\"
            End If
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(DesignToolkitPath, NetworkPath, Me.HostFramework.CurrentDatabase, Me.EntityName, Me.PreferencesNetwork.SharedPreferences, String.Empty)
        Catch ex As Exception
            Throw
        End Try
        Try
            If Not Me.DesignMode Then
                ' The storage is added to the form's components container, so it is disposed along
                ' with the form.
                Me.SharedDictionaryStorage1 = New DevExpress.XtraSpellChecker.SharedDictionaryStorage(Me.components)
                Dim dictionaryCollection As DevExpress.XtraSpellChecker.DictionaryCollection = Me.SharedDictionaryStorage1.Dictionaries
                ' Dictionaries come from Plugins\Gallanex Computing\Dictionaries under the
                ' application startup folder.
                Spelling.PopulateDefaultDictionary(DictionaryPath)
                Spelling.PopulateDictionaries(DictionaryPath, dictionaryCollection)
                ' Spelling is checked as the user types, using the thread's current culture and a
                ' Word-style spelling dialog.
                Me.SpellChecker1.Culture = System.Globalization.CultureInfo.CurrentCulture
                Me.SpellChecker1.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
                Me.SpellChecker1.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
                ' Registers TextBoxGallanex with the DevExpress text-control managers as a
                ' plain TextBox, so the as-you-type checker can find and read it. These are
                ' the shared Default managers, and the registration repeats for every new
                ' window.
                DevExpress.XtraSpellChecker.Native.SpellCheckTextControllersManager.Default.RegisterClass(GetType(TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.SimpleTextBoxTextController))
                DevExpress.XtraSpellChecker.Native.SpellCheckTextBoxBaseFinderManager.Default.RegisterClass(GetType(TextBoxGallanex), GetType(DevExpress.XtraSpellChecker.Native.TextBoxFinder))
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:Load.SpellCheker")
        End Try
        ' PopulateControls runs its own UpdateNavBar before any bar is known, so on first
        ' construction that call returns early. NavBarAdd then finds the bar that the layout
        ' created, and the second UpdateNavBar fills it. Swapping these calls would leave the bar
        ' empty.
        Me.SuspendLayout()
        PopulateControls()
        NavBarAdd()
        UpdateNavBar()
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.ResumeLayout()
        Try
            ' The compiler receives the hosts and this form.
            Compiler = New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm())
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try
        Try
            ' The icon is optional. For contacts it is CONTACT.jpg in the workgroup's
            ' Gallanex\Toolkit folder.
            Dim ImageFileName As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\" + Me.EntityName + ".jpg"
            If IO.File.Exists(ImageFileName) Then
                ' GetHicon creates an unmanaged icon handle, and Icon.FromHandle does not take
                ' ownership of it. The form therefore keeps a clone, and DestroyIcon releases the
                ' handle. Without that call, every form opened with an icon would hold one more
                ' GDI handle.
                Dim FormIcon As System.Drawing.Bitmap = Nothing
                Using FileStream As New FileStream(ImageFileName, FileMode.Open)
                    FormIcon = System.Drawing.Image.FromStream(FileStream)
                End Using
                Dim hIcon As IntPtr = FormIcon.GetHicon
                Using TempIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
                    Me.Icon = CType(TempIcon.Clone(), System.Drawing.Icon)
                End Using
                DestroyIcon(hIcon)
                FormIcon.Dispose()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:Icon.FromHandle")
        End Try
    End Sub
    ''' <summary>
    ''' Win32 call that frees an icon handle made by GetHicon. Its Boolean result is ignored.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Public entry that ignores its string argument and runs the private layout build.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub
    ''' <summary>
    ''' Applies the layout file through FormLayoutSync, whose constructor does all the work, so the
    ''' instance is dropped at once. Bindings and a bar refresh follow only when a BindingSource
    ''' exists. A missing layout shows one of two messages, depending on whether a name was ever
    ''' stored. The title is set from the entity manager in every case, so a missing manager ends in
    ''' the logged catch.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Dim LayoutDesigner As New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                LayoutDesigner = Nothing
                Me.FormBorderStyle = FormBorderStyle.Sizable
                Me.AutoScroll = True
                Me.ControlBox = True
                If Not Me.EntityBindingSource Is Nothing Then
                    Me.SetBinding()
                    UpdateNavBar()
                End If
            Else
                If Me.CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." + vbCr + vbCr + _
                                    "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " + Me.CurrentLayoutFileName + vbCr + vbCr +
                                    "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Me.Text = Me.EntityManager.ManagedEntity.DisplayName
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    ''' <summary> Calls the SubItemEdit for the current selected subentity. This exists so we can only use the form
    ''' in this library. If we call the form from the main EntityList or EntityForm all of the shared forms will be
    ''' populated from the original list. We want to manage everything from the current list if needed. No need to
    ''' open additional lists or forms when we can just edit the data.
    ''' 
    ''' Example: if you have an opportunity form and you have a list of contacts attached. You want to edit one of the
    ''' records. You can open the subitem attached manager and make edits. Then just close the frnSubEnityITemEdit
    ''' form and you are back to the company form with all of the current history now reloaded.
    ''' </summary>
    Public Function ShowEntity() As Object
        ' Shows the form modeless at its current position. Listeners first get the UI open event,
        ' then EventFormOpen with the current item, and then form-open formulas run before the
        ' window appears. Every path returns DialogResult.Cancel, boxed as Object.
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
        Dim e As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
        RaiseEvent EventFormOpen(Me, e)
        CalculateMathFunctions(MathMode.FormOpen)
        Try
            ' A minimized window is restored first, so BringToFront and Activate act on a visible
            ' window.
            If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
            Me.BringToFront()
            Activate()
            MyBase.Show()
        Catch ex As FormatException
            If MessageBox.Show(ex.Message + vbCr + vbCr +
                                "You can make changes in the designer to correct this issue." + vbCr + vbCr +
                                "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Only the form's direct child controls have their bindings cleared before the
                ' second show.
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    MyBase.Show()
                Catch exPopVB As Exception
                    Gallanex.Common.Utilities.LogError.Write(exPopVB, "ShowEntity:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            ' Running out of memory while showing is reported with a hint about large notes or
            ' memo fields, and the method still ends with Cancel.
            MessageBox.Show(ex.Message + vbCr + vbCr + _
                            "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function
    ''' <summary> Calls the SubItemEdit for the current selected subentity. This exists so we can only use the form
    ''' in this library. If we call the form from the main EntityList or EntityForm all of the shared forms will be
    ''' populated from the original list. We want to manage everything from the current list if needed. No need to
    ''' open additional lists or forms when we can just edit the data.
    ''' 
    ''' Example: if you have an opportunity form and you have a list of contacts attached. You want to edit one of the
    ''' records. You can open the subitem attached manager and make edits. Then just close the frnSubEnityITemEdit
    ''' form and you are back to the company form with all of the current history now reloaded.
    ''' </summary>
    Public Function ShowEntity(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As Windows.Forms.DialogResult
        ' Repositions before showing. The list replaces the DataSource, IndexOfKey finds the item
        ' by ID to set Position, and ResetCurrentItem makes bound controls read it again. A
        ' Nothing item skips all of this and shows whatever is current. A Nothing list is logged
        ' without any message and returns Abort before anything appears.
        Try 'just update the BindingSource and position
            If Not SubEntityItem Is Nothing Then
                If Not SubEntityList Is Nothing Then
                    Me.EntityBindingSource.DataSource = SubEntityList
                Else
                    Gallanex.Common.Utilities.LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew()
                Me.EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " + ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Any exception from Show is caught inside and turned into None, so the outer handlers see
        ' only failures from the events, the formulas or the CancelButton lookup. A normal
        ' modeless show returns Cancel, because Show itself yields no result.
        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim e As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, e)
            CalculateMathFunctions(MathMode.FormOpen)
            ' Esc presses the layout's ButtonCancelGallanex1 when one exists.
            Me.CancelButton = CType(ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me), IButtonControl)
            Dim cResult As DialogResult = DialogResult.Cancel
            Try
                If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
                Me.BringToFront()
                Activate()
                ' The navigation button is hidden in this modeless view. The form is owned by the
                ' host window, so CType throws when the host is not a Form, and the result becomes
                ' None.
                Me.usrPanelNavBar.ACTShowNavigationButton = False
                Me.Show(CType(Me.HostApplication, Form))
            Catch ex1 As Exception
                cResult = DialogResult.None
            End Try
            Return cResult
        Catch ex As FormatException
            If MessageBox.Show(ex.Message + vbCr + vbCr + _
                                "You can make changes in the designer to correct this issue." + vbCr + vbCr + _
                                "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch ex2 As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message + vbCr + vbCr + _
            "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch PermissionDeniedException As Act.Framework.PermissionDeniedException

            ' A permission refusal from the framework is shown to the user, and the method returns
            ' Cancel.
            MessageBox.Show(PermissionDeniedException.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.Cancel
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel

    End Function
    ''' <summary>
    ''' Unlike the sub-entity overloads, this one installs the contact list only when the
    ''' BindingSource has no DataSource yet, so an existing source is kept. The position still comes
    ''' from the contact's index in ContactList. Any exception from ShowDialog goes to the outer
    ''' handlers here, not to None.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal Contact As Contact, ByVal ContactList As ContactList) As Windows.Forms.DialogResult
        Try
            If Not Contact Is Nothing Then
                If Not ContactList Is Nothing Then
                    If EntityBindingSource.DataSource Is Nothing Then
                        EntityBindingSource.DataSource = ContactList
                    End If
                Else
                    Gallanex.Common.Utilities.LogError.Write(New Exception("Error: ContactList can not be empty."), "ShowEntityDialog")
                    Return System.Windows.Forms.DialogResult.Abort
                End If
                _isNew = Contact.IsNew()
                EntityBindingSource.Position = ContactList.IndexOfKey(Contact.ID)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " + ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim e As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, e)
            CalculateMathFunctions(MathMode.FormOpen)
            If Not HostApplication Is Nothing Then
                ' The dialog result is returned directly. Save & Close produces OK, and cancel
                ' produces Cancel.
                Return Me.ShowDialog(CType(Me.HostApplication, Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch ex As FormatException
            ' If the user declines to load without data, the final line returns Cancel. If the
            ' user accepts, top-level bindings are cleared and the dialog is shown again without
            ' an owner, and the method returns Cancel whatever happens in that window.
            If MessageBox.Show(ex.Message + vbCr + vbCr +
                                "You can make changes in the designer to correct this issue." + vbCr + vbCr +
                                "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch ex2 As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message + vbCr + vbCr +
                            "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch PermissionDeniedException As Act.Framework.PermissionDeniedException
            MessageBox.Show(PermissionDeniedException.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.Cancel
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function
    ''' <summary>
    ''' Uses the same positioning as the modeless sub-entity overload, then shows modally. An
    ''' exception thrown by ShowDialog becomes DialogResult.None, which a caller can tell apart from
    ''' the Cancel that a normal discard returns.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As Windows.Forms.DialogResult
        Try
            If Not SubEntityItem Is Nothing Then
                If Not SubEntityList Is Nothing Then
                    Me.EntityBindingSource.DataSource = SubEntityList
                Else
                    Gallanex.Common.Utilities.LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew()
                Me.EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " + ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim e As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, e)
            CalculateMathFunctions(MathMode.FormOpen)
            Me.CancelButton = CType(ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me), IButtonControl)
            Dim cResult As DialogResult = DialogResult.Cancel
            Try
                If Not HostApplication Is Nothing Then
                    cResult = Me.ShowDialog(CType(Me.HostApplication, Form))
                Else
                    cResult = Me.ShowDialog()
                End If
            Catch ex1 As Exception
                cResult = DialogResult.None
            End Try
            Return cResult
        Catch ex As FormatException
            If MessageBox.Show(ex.Message + vbCr + vbCr + _
                                "You can make changes in the designer to correct this issue." + vbCr + vbCr + _
                                "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch ex2 As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message + vbCr + vbCr + _
            "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch PermissionDeniedException As Act.Framework.PermissionDeniedException

            MessageBox.Show(PermissionDeniedException.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.Cancel
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function
    ''' <summary>
    ''' Restores placement from entity preferences keyed by form name, EntityName and the layout
    ''' name returned by Computer.JustFileNameNoExt, so each layout keeps its own placement. For
    ''' example, a form F on CONTACT whose layout gives L reads F_CONTACT_L.X, .Y, .Width, .Height
    ''' and .Maximized. Any failure, such as a non-numeric stored value, is swallowed and the
    ''' designer placement stays.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim Prefix As String = Me.Name + "_" + Me.EntityName + "_" + Computer.JustFileNameNoExt(Me.CurrentLayoutFileName)
            ' No stored X means the form has not yet been closed with this layout, so the designer
            ' size and position stay.
            If Me.Preferences_Entity.GetValue(Prefix + "." + "X") <> String.Empty Then
                If Me.Preferences_Entity.GetValue(Prefix + "." + "Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' Bounds are applied only when both X and Y are positive. A window last left
                    ' at X = 0, or at a negative X on a monitor left of the primary one, keeps its
                    ' default place.
                    If CType(Me.Preferences_Entity.GetValue(Prefix + "." + "X"), Integer) > 0 And CType(Me.Preferences_Entity.GetValue(Prefix + "." + "Y"), Integer) > 0 Then
                        Dim Rect As Rectangle = Me.DesktopBounds
                        Dim LOC As Point = Me.Location
                        Me.DesktopBounds = New Rectangle(Me.Preferences_Entity.GetValue(Prefix + "." + "X"), Me.Preferences_Entity.GetValue(Prefix + "." + "Y"), Me.Preferences_Entity.GetValue(Prefix + "." + "Width"), Me.Preferences_Entity.GetValue(Prefix + "." + "Height"))
                        Me.Location = New Point(Me.Preferences_Entity.GetValue(Prefix + "." + "X"), Me.Preferences_Entity.GetValue(Prefix + "." + "Y"))
                        ' If the restored rectangle does not fit wholly inside one screen's
                        ' working area, the bounds and location captured just before are put back.
                        If Not IsOnScreen(Me) Then
                            Me.DesktopBounds = Rect
                            Me.Location = LOC
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' True only when the whole form lies inside a single screen's working area. With a working
    ''' area of 0,0,1920,1040, a 300-pixel-wide form at X 1800 ends at 2100 and fails. A form
    ''' spanning two monitors also fails, as does one that reaches under the taskbar.
    ''' </summary>
    Public Function IsOnScreen(ByVal form As Form) As Boolean
        Dim screens() As Screen = Screen.AllScreens

        For Each Screen As Screen In screens
            Dim formRectangle As New Rectangle(form.Left, form.Top, form.Width, form.Height)

            If screen.WorkingArea.Contains(formRectangle) Then
                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' This handler and FormClosing below both handle Closing and share DialogResult.
    ''' FormClosing sets None when the user declines to cancel. Abort here keeps the window
    ''' open. OK means Save &amp; Close has already saved. Cancel closes without saving. Any
    ''' other result saves first and keeps the window open if that save fails. That includes
    ''' None, which a modeless window keeps when closed from the title bar.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Return
            ElseIf Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                Dim e1 As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
                RaiseEvent EventFormClose(Me, e1)
                ' A close listener can set Cancel on its arguments to keep the form open, and that
                ' value becomes the close decision.
                e.Cancel = e1.Cancel
                Return
            Else
                If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                    e.Cancel = False
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                    Dim e1 As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
                    RaiseEvent EventFormClose(Me, e1)
                    ' Form-close formulas run only on the OK path and after a successful save,
                    ' never on Cancel.
                    CalculateMathFunctions(MathMode.FormClose)
                    e.Cancel = e1.Cancel
                Else
                    'Possible error validating...ignore and shutdown
                    If SaveChanges() Then
                        e.Cancel = False
                        RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                        Dim e1 As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Preferences_Entity)
                        RaiseEvent EventFormClose(Me, e1)
                        CalculateMathFunctions(MathMode.FormClose)
                        e.Cancel = e1.Cancel
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FormClosing:SaveChanges")
        End Try
        ' Placement is written under the same keys that Load reads, whatever the close decision,
        ' even when the close was just cancelled.
        Try
            Dim Prefix As String = Me.Name + "_" + Me.EntityName + "_" + Computer.JustFileNameNoExt(Me.CurrentLayoutFileName)
            Me.Preferences_Entity.SetValue(Prefix + "." + "X", CType(Me.Location.X, String))
            Me.Preferences_Entity.SetValue(Prefix + "." + "Y", CType(Me.Location.Y, String))
            ' When the designer toolbar is present, 24 is taken off the stored height, so a
            ' 600-pixel-high window is stored as 576.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Me.Preferences_Entity.SetValue(Prefix + "." + "Width", CType(Me.Size.Width, String))
                Me.Preferences_Entity.SetValue(Prefix + "." + "Height", CType(Me.Size.Height, String))
            Else
                Me.Preferences_Entity.SetValue(Prefix + "." + "Width", CType(Me.Size.Width, String))
                Me.Preferences_Entity.SetValue(Prefix + "." + "Height", CType(Me.Size.Height - 24, String))
            End If
            Me.Preferences_Entity.SetValue(Prefix + "." + "Maximized", CType(IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"), String))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when DialogResult is Cancel. The first time ConfirmCancel is read empty it is
    ''' written back as FALSE, so by default no question is asked and the cancel goes ahead.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim DResult As DialogResult = Windows.Forms.DialogResult.Yes
            If Me.PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then Me.PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If Me.PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                DResult = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            ' Yes keeps DialogResult at Cancel and tells listeners through
            ' CustomSubEntityCancel. No keeps the window open and clears DialogResult to None,
            ' so a later close is not refused.
            If DResult = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Dim evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                ' The sender of CustomSubEntityCancel is the current item, not the form.
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, evt)
            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks the form's direct children, each recursively, removing the context references, the
    ''' Validated handlers and the bindings. LayoutChanged calls it before disposing the old
    ''' controls.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            For Each cControl As Control In Me.Controls
                UnBindControl(cControl)
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UnBindControls")
        End Try
    End Sub
    ''' <summary>
    ''' The flag is set before the walk, so even a walk that stops part way is not repeated until
    ''' LayoutChanged clears the flag.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted Then
                Return
            End If
            BindingsControlsCompleted = True
            For Each cControl As Control In Me.Controls
                BindControl(cControl)
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Works through TypeDescriptor, so any control exposing properties with these names receives
    ''' the form's context without sharing an interface. A control with a non-empty ACTField then
    ''' gets validation and formula handlers, an enabled state and at most one data binding, and its
    ''' children are visited the same way. Each call first clears any error shown on the control.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            Me.errorProvider1.SetError(cControl, "")
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Me.HostFramework)
            End If
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)
            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, _ParentEntityManager)
            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, _ParentEntityItem)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, _EntityBindingSource)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, _EntityDescriptor)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, _EntityManager)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Me.EntityName)
            End If

            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim cString As String = String.Empty
                cString = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If cString <> String.Empty Then
                    'Make sure that we see the error for each control everytime
                    If TypeOf cControl Is TextBoxGallanex Then
                        Try
                            CType(Me.SpellChecker1, DevExpress.XtraSpellChecker.ISpellChecker).UnregisterIgnoreList(cControl)
                        Catch ex As Exception
                        End Try
                    End If
                    ' Both handlers raise CurrentFieldValidating. They are added once per layout
                    ' because the SetBinding guard stops a second walk.
                    AddHandler cControl.Validated, AddressOf cControl_Validated
                    AddHandler cControl.Validating, AddressOf cControl_Validating
                    ' Result 1 means the field feeds a formula, and 0 means a formula writes to
                    ' it. Both recalculate on Validated through the sender overload of
                    ' CalculateMathFunctions, and a plain white background takes the matching
                    ' preference colour. Any other result, including -1 and the -8 and -9 markers,
                    ' adds nothing.
                    Select Case FieldCalculationType(cString)
                        Case 1
                            'field changed
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = Me.PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            'Formula
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = Me.PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1
                            'Field not in any formula
                    End Select
                    ' Held as a String. A Boolean read from ACTBindable becomes "True" or "False"
                    ' and converts back when tested. A control without ACTBindable stays
                    ' unbindable.
                    Dim bBindable As String = False
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                        bBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
                    End If
                    Dim cActPropertyName As String = "Text"
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                        cActPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
                    End If

                    ' The create, edit and manager user-name fields are never bound, whatever
                    ' ACTBindable says.
                    If cString.ToUpper = "CREATEUSERNAME" Or _
                        cString.ToUpper = "EDITUSERNAME" Or _
                        cString.ToUpper = "MANAGERUSERNAME" Then
                        bBindable = False
                    End If
                    Dim FieldExists As Boolean = False
                    Dim FieldIsReadOnly As Boolean = False

                    ' Only fields of the custom table and the contact table are looked up. On the
                    ' company, group or opportunity table FieldExists stays False, so no binding
                    ' is added.
                    Select Case Me.HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim cField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(cString, Me.EntityManager)
                            If Not cField Is Nothing Then
                                FieldExists = True
                                FieldIsReadOnly = cField.IsReadOnly
                            End If
                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim cField As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(Me.HostFramework, cString)
                            If Not cField Is Nothing Then
                                FieldExists = True
                                FieldIsReadOnly = cField.IsReadOnly
                            End If
                    End Select
                    ' A read-only field disables its control. An unknown field enables a control
                    ' marked bindable, which then gets no binding.
                    If FieldExists Then
                        If FieldIsReadOnly Then
                            cControl.Enabled = False
                            'Set readonly after the bindings are done
                        End If
                    Else
                        If bBindable Then
                            cControl.Enabled = True
                        End If
                    End If
                    ' A control that already has a binding keeps it and gets no second one. Values
                    ' flow back to the record only on validation, which is why SaveChanges calls
                    ' Validate before Update. Formatting is off, so the property receives the raw
                    ' field value.
                    If bBindable And cActPropertyName <> String.Empty And FieldExists Then
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New Binding(cActPropertyName, Me.EntityBindingSource, cString, False, DataSourceUpdateMode.OnValidation))
                        End If
                    Else
                        'error...no table name
                    End If
                End If
            End If
            If cControl.HasChildren Then
                For Each cControlTmp As Control In cControl.Controls
                    BindControl(cControlTmp)
                Next
            End If
        Catch ex As MutableEntityMetaDataArgumentException
            ' When the framework rejects the field metadata, the control is made editable through
            ' a late-bound ReadOnly. Its children are not visited, because the recursion sits
            ' inside the Try.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of BindControl. It sets every context property back to Nothing, removes the
    ''' Validated handlers and clears bindings. Controls whose field the custom entity knows are
    ''' hidden, and bindable controls with an unknown field are disabled, before the children are
    ''' visited.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Nothing)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Nothing)
            End If
            Dim cString As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                cString = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If cString <> String.Empty Then
                    Dim bBringtoFront As Boolean = False
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated
                    ' The same colour rule as in binding runs here, so a control that is still
                    ' white is recoloured on the way out too.
                    Select Case FieldCalculationType(cString)
                        Case 1
                            'field changed
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = Me.PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            'Formula
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then cControl.BackColor = Me.PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1
                            'Field not in any formula
                    End Select
                End If
            End If
            Dim bBindable As String = False
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                bBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If
            Dim cActPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                cActPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If

            If Not cString Is Nothing Then
                If cString.ToString.ToUpper = "CREATEUSERNAME" Or _
                    cString.ToString.ToUpper = "EDITUSERNAME" Or _
                    cString.ToString.ToUpper = "MANAGERUSERNAME" Then
                    bBindable = False
                End If
            End If

            ' cString is Nothing only when ACTField returns Nothing. Controls without the property
            ' keep String.Empty, so they also reach the descriptor lookup and the binding clear
            ' below.
            If Not cString Is Nothing Then
                Dim cField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(cString, Me.EntityManager)
                If Not cField Is Nothing Then
                    cControl.Visible = False
                    If cField.IsReadOnly Then
                        cControl.Enabled = False
                    End If
                Else
                    If cString = String.Empty Then
                    Else
                        If bBindable Then
                            cControl.Enabled = False
                        End If
                    End If
                End If
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If

            If cControl.HasChildren Then
                For Each cControlTmp As Control In cControl.Controls

                    UnBindControl(cControlTmp)
                Next
            End If
        Catch ex As MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UnBindControl")
        End Try
    End Sub
    ''' <summary>
    ''' Scans every math row. A later match overwrites an earlier one, so the last matching row
    ''' decides. Rows that are both Active and ActiveFieldChanged compare the field's alias, display
    ''' name and column name, upper-cased, against the Formula and ResultField texts. Other rows can
    ''' only set -9 or -8, and only while nothing has matched yet. An unknown field or any error
    ''' returns -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        'Return = 1 field changed
        'Return = 0 forumula
        'Return = -1 not in any formula
        Try
            ' The rows load from network preferences on the first lookup and stay cached for the
            ' form's life, until OpenDesigner reloads them.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            End If
            Dim msField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, Me.EntityManager)
            If Not msField Is Nothing Then
                Dim iResultType As Integer = -1
                ' Each row is read for its Active, ActiveFieldChanged, Formula and ResultField
                ' columns.
                For Each drMathRow As DataRow In oDSMathFunctions.Tables(0).Rows
                    If drMathRow("Active") = True And drMathRow("ActiveFieldChanged") = True Then
                        'FieldChangedFormulas--------------
                        If msField.Alias = Nothing Then
                            'does the formula contain an activefield change
                            If drMathRow("Formula").ToUpper.indexof("." & msField.DisplayName.ToUpper.Trim) <> -1 Then iResultType = 1
                            If drMathRow("Formula").ToUpper.indexof("." & msField.ColumnName.ToUpper.Trim) <> -1 Then iResultType = 1
                            'does it alter a value
                            If drMathRow("Formula").ToUpper.indexof("SETVALUE(""" & msField.DisplayName.ToUpper.Trim & """") <> -1 Then iResultType = 0
                            'could the active field be altered
                            If drMathRow("resultfield").toupper.indexof(msField.DisplayName.ToUpper.Trim) <> -1 Then iResultType = 0
                            If drMathRow("ResultField").ToUpper.indexof(msField.ColumnName.ToUpper.Trim) <> -1 Then iResultType = 0
                        Else
                            'does the formula contain an activefield change
                            If drMathRow("Formula").ToUpper.indexof("." + msField.Alias.ToUpper.Trim) <> -1 Then iResultType = 1
                            ' A bracketed alias such as [PRICE] in the formula also counts as a
                            ' reference to the field.
                            If drMathRow("Formula").ToUpper.indexof("[" + msField.Alias.ToUpper.Trim + "]") <> -1 Then iResultType = 1
                            If drMathRow("Formula").ToUpper.indexof("." + msField.DisplayName.ToUpper.Trim) <> -1 Then iResultType = 1
                            If drMathRow("Formula").ToUpper.indexof("." + msField.ColumnName.ToUpper.Trim) <> -1 Then iResultType = 1
                            'does it alter a value
                            If drMathRow("Formula").ToUpper.indexof("SETVALUE(""" & msField.DisplayName.ToUpper.Trim & """") <> -1 Then iResultType = 0
                            'could the active field be altered
                            If drMathRow("Formula").ToUpper.indexof("""" & msField.DisplayName.ToUpper.Trim & """") <> -1 And drMathRow("Formula").ToUpper.indexof("SETVALUE(") <> -1 Then iResultType = 0
                            If drMathRow("ResultField").ToUpper.indexof(msField.Alias.ToUpper.Trim) <> -1 Then iResultType = 0
                            If drMathRow("ResultField").ToUpper.indexof(msField.DisplayName.ToUpper.Trim) <> -1 Then iResultType = 0
                            If drMathRow("ResultField").ToUpper.indexof(msField.ColumnName.ToUpper.Trim) <> -1 Then iResultType = 0
                        End If
                    Else
                        'FormulaChangeTypes-------------------
                        If iResultType = -1 Then 'field not found in any formula
                            ' A row outside the active field-changed set that mentions the field
                            ' marks it -9 for a formula reference or -8 for a result field. The
                            ' binding step treats both as no formula.
                            If drMathRow("Formula").ToUpper.indexof("." & msField.DisplayName.ToUpper.Trim) <> -1 Then iResultType = -9
                            If drMathRow("ResultField").ToUpper.indexof(msField.DisplayName.ToUpper.Trim) <> -1 Then iResultType = -8
                        End If
                    End If
                Next
                Return iResultType
            Else
                Return -1
            End If
        Catch ex As Exception
        End Try
        Return -1
    End Function
    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim Y As String = "D"
    End Sub
    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim Y As String = "D"
    End Sub

    ''' <summary>
    ''' The sender is the new current item, which is Nothing when the list empties, for example
    ''' after its last record is deleted.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged
        Try
            Dim evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
            RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, evt)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Both validation handlers pass the control as sender so listeners know which field is
    ''' involved. Evt.Cancel is never read, so a listener cannot stop the validation.
    ''' </summary>
    Public Sub cControl_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, Evt)
    End Sub
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, Evt)
    End Sub
    ''' <summary>
    ''' Ignores its flag and runs the same save as the private overload.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function
    ''' <summary>
    ''' Returns True to let the caller move on or close, and False to keep the user on the record.
    ''' With no current record it warns and still returns True. A record linked to no contact,
    ''' company, group or opportunity is refused. Validate pushes pending edits into the record,
    ''' BeforeSave listeners may cancel, and then the record is written and Save listeners are told.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            If EntityBindingSource.Current Is Nothing Then
                MessageBox.Show("Error saving record. The EntityBindingSource current record was not found.", "Impact", MessageBoxButtons.OK)
                Return True
            End If
            ' And does not short-circuit, so all four link lists are fetched every time. The save
            ' is refused only when all four are Nothing.
            If EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And _
                EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And _
                EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And _
                EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Validate runs validation on the active control, which commits its OnValidation
            ' binding into the record. False means a handler cancelled.
            If Me.Validate Then
                Dim evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, evt)
                If evt.Cancel = False Then
                    ' The record is written only when entity preferences exist and DialogResult is
                    ' not Cancel. CustomSubEntitySave is raised and the dirty flag is cleared
                    ' either way.
                    If Not Preferences_Entity Is Nothing Then
                        If Not Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                            EntityBindingSource.Current.Update()
                        End If
                    End If
                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, evt)
                    Me.isDirty(EntityBindingSource.Current) = False
                    Return True
                Else
                    ' A cancelling BeforeSave listener leaves the record marked dirty, which
                    ' raises CustomSubEntityIsDirty again.
                    Me.isDirty(EntityBindingSource.Current) = True
                    Return False
                End If

            Else
                ' Error texts are gathered only from the form's direct child controls, each
                ' followed by LF and then CR, and shown before the general failure message.
                Dim c As Control
                Dim strError As String = ""
                For Each c In Me.Controls
                    If Len(errorProvider1.GetError(c)) > 0 Then
                        strError = strError & errorProvider1.GetError(c) & vbLf & vbCr
                    End If
                Next
                If Len(strError) = 0 Then
                Else
                    MessageBox.Show(strError, "List Of Errors")
                End If
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message + vbCr + vbCr +
                            "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Dim strError As String = ex.Message
            If Not (ex.InnerException Is Nothing) Then
                strError &= vbCr & vbCr & ex.InnerException.Message
            End If
            MessageBox.Show(strError, "Error saving record.", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Shared helper. For every binding in the given manager whose data member equals the property
    ''' name exactly, including case, it puts the message on that binding's control. An empty
    ''' message clears the error, as ErrorProvider does.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As System.Windows.Forms.BindingManagerBase, _
      ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, _
      ByVal pstrErrorMessage As String)
        Dim oBinding As Binding
        Try
            For Each oBinding In pBindingBase.Bindings
                If oBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(oBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub
    ''' <summary>
    ''' Makes every bound control read the current item again.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub
    ''' <summary>
    ''' Adopts the bar found in the layout and makes it visible. If FindNavBar throws, the error is
    ''' logged and the previous reference stays. If it returns Nothing, the field becomes Nothing,
    ''' and the button handlers are attached to no bar.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            Me.usrPanelNavBar = DirectCast(FindNavBar(), usrPanelNavBarV2)
            If Not Me.usrPanelNavBar Is Nothing Then Me.usrPanelNavBar.Visible = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try
    End Sub
    Public Sub NavBarRemove()
        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try
    End Sub
    ''' <summary>
    ''' Looks only at the form's direct children. A usrPanelNavBarV2 is returned as it is. Otherwise
    ''' the first older usrPanelNavBar is hidden, and a new V2 bar docked at the top is added and
    ''' returned in its place. With neither kind present, the result is Nothing.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            Dim cControlSender As Control
            For Each cControlSender In Me.Controls
                If TypeOf (cControlSender) Is usrPanelNavBarV2 Then
                    Return cControlSender
                End If
            Next
            'old
            For Each cControlSender In Me.Controls
                If TypeOf (cControlSender) Is usrPanelNavBar Then
                    cControlSender.Visible = False
                    'just hide it
                    Dim usrNav As New usrPanelNavBarV2()
                    usrNav.Dock = DockStyle.Top
                    Me.Controls.Add(usrNav)
                    Return usrNav
                End If
            Next
        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindNavBar: " + ex.Message)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Saves first and does nothing if the save fails. The designer is shown modally over the host
    ''' window, and settings are backed up when it closes. After that the math rows are reloaded,
    ''' and LayoutChanged rebuilds the form from the current layout file.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            If SaveChanges() Then
                NavBarRemove()
                Dim Designer As New Gallanex.UI.Designer.DesignerShell(Me.CurrentLayoutFileName, Me, Me.EntityName, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), False, False)
                Try
                    Designer.ShowDialog(CType(Me.HostApplication, Form))
                    Try
                        Gallanex.Common.Toolkit.Backup.BackupImpactSettings(Me.HostFramework)
                    Catch ex As Exception
                        Gallanex.Common.Utilities.LogError.Write(ex, "SavePreferences:BackupImpactSettings")
                    End Try
                Catch exFileLoad As System.IO.FileLoadException
                    If exFileLoad.Message.StartsWith("Could not load file or assembly") Then
                        ' The first candidate is the framework folder named by the runtime version
                        ' of the assembly that defines the exception type. The second is the
                        ' Plugins folder beside the host. The simple name is the text before the
                        ' first comma of the full name, so "Foo, Culture=neutral" gives Foo.dll. A
                        ' copy is offered only when the first file exists and the second does not.
                        Dim filePath1 As String = "C:\Windows\Microsoft.NET\Framework\" + exFileLoad.GetType.Assembly.ImageRuntimeVersion + "\" + exFileLoad.FileName.Split(","c)(0).Trim + ".dll"
                        Dim filePath2 As String = System.Windows.Forms.Application.StartupPath + "\Plugins\" + exFileLoad.FileName.Split(","c)(0).Trim + ".dll"
                        If IO.File.Exists(filePath1) Then  'Access should be denied
                            If Not IO.File.Exists(filePath2) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & exFileLoad.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr &
                                                   "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                    System.IO.File.Copy(filePath1, filePath2)
                                    If System.IO.File.Exists(filePath2) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr &
                                                        "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        Gallanex.Common.Utilities.LogError.Write(exFileLoad, exFileLoad.Message)
                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "ToolKitDesigner.ShowDialog")
                End Try
                Designer.Dispose()
                ' Reloaded so that later lookups and recalculations read the rows as the designer
                ' left them.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
                LayoutChanged(CurrentLayoutFileName)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once while no bar has been found. Otherwise it refreshes the bar from the
    ''' entity's layout folder and the current layout, then enables Open Parent only when the
    ''' current record has both a ParentEntityID and a ParentEntityName value. The designer menu is
    ''' shown only to users allowed to modify the database. Errors are swallowed, so a missing
    ''' parent-field descriptor leaves the later menus as they were.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If Me.usrPanelNavBar Is Nothing Then Return
            ' The folder is the workgroup path plus the Toolkit folder and EntityName, such as
            ' ...\Toolkit\CONTACT.
            Me.usrPanelNavBar.UpdateNavBar(EntityBindingSource, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\" + Me.EntityName, CurrentLayoutFileName)
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            If Not EntityBindingSource Is Nothing Then
                If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                    ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(EntityBindingSource.Current).ToString()
                End If
                If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                    ParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(EntityBindingSource.Current)
                End If
                If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                    Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                End If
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
    Private Sub uiBtnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() Then
                ' DialogResult is set to OK before Close, so the Closing handler skips a second
                ' save and runs the form-close formulas.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                ' The confirmation appears only after a successful save. A failed save has already
                ' shown its own message.
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Validate first puts pending edits into the record. The ignore list is cleared so words
    ''' ignored earlier are checked again. Only TextBoxGallanex controls placed directly on the
    ''' form are checked, and a failure on one is skipped.
    ''' </summary>
    Private Sub BtnSpellClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSpellClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Me.FindForm.Validate()
            For Each cControl As Control In Me.Controls
                If TypeOf cControl Is TextBoxGallanex Then
                    Try
                        CType(Me.SpellChecker1, DevExpress.XtraSpellChecker.ISpellChecker).UnregisterIgnoreList(cControl)
                        Me.SpellChecker1.Check(cControl)
                    Catch ex As Exception
                    End Try
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BtnSpellClick_Click")
        End Try
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Each move saves first and stays put when the save fails. The position change raises
            ' CurrentSubItemChanged, and the bar is then refreshed for the new record.
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnFirst_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Cursor.Current = Cursors.WaitCursor
        Try
            ' The Boolean overload runs the same save.
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnBack_Click")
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
            Gallanex.Common.Utilities.LogError.Write(ex, "btnNext_Click")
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
            Gallanex.Common.Utilities.LogError.Write(ex, "btnLast_Click")
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' Listeners get CustomSubEntityDelete with the item that is current after removal,
                ' not the removed one. If another item remains it is updated, the bar refreshed
                ' and the list flagged. If the list is now empty the form closes.
                EntityBindingSource.Remove(EntityBindingSource.Current)
                Dim evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(EntityBindingSource.Current, evt)
                If Not EntityBindingSource.Current Is Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else 'point is mute now...nothing attached to parent entity
                    Me.Close()
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            Dim pde As Act.Framework.PermissionDeniedException = ex
            MessageBox.Show(pde.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Saves, then reads the current record's contact, company, group and opportunity lists before
    ''' AddNew, because AddNew moves the current item to the new record. Those lists go to
    ''' SubEntityItemAddDefaultValues with the new item.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            If SaveChanges() Then
                Dim cContactList As ContactList = EntityBindingSource.Current.getContacts(Nothing)
                Dim cCompanyList As CompanyList = EntityBindingSource.Current.getCompanies(Nothing)
                Dim CGroupList As GroupList = EntityBindingSource.Current.getGroups(Nothing)
                Dim cOpportunityList As OpportunityList = EntityBindingSource.Current.getOpportunities(Nothing)

                Dim cItem As CustomSubEntityGallanex = EntityBindingSource.AddNew()
                CustomSubEntity.SubEntityItemAddDefaultValues(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, Me.EntityName, _EntityManager, EntityBindingSource, _ParentEntityManager, _ParentEntityItem, Nothing, cContactList, cCompanyList, CGroupList, cOpportunityList, Preferences_Entity, Me.PreferencesNetwork, Me.CurrentLayoutFileName, String.Empty, String.Empty, cItem)
                ' A linear search compares each list item's ID, as a Guid, with the new item's ID.
                ' With no match, the position stays where AddNew put it.
                For iRec As Integer = 0 To EntityBindingSource.DataSource.Count - 1
                    If cItem.ID = CType(EntityBindingSource.DataSource(iRec).ID, Guid) Then
                        Try
                            EntityBindingSource.Position = iRec
                            EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next

                UpdateNavBar()
                Dim evt As New CustomEntityItemEventArgs(EntityBindingSource.Current, _ParentEntityItem, Me.EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityNew(EntityBindingSource.Current, evt)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Validation commits edits first, and a validation failure stops before any recalculation.
    ''' Controls attached to custom tables refresh their data, every math row runs, and the record
    ''' is then saved.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            Cursor.Current = Cursors.WaitCursor
            If Me.Validate Then
                RefreshAll()
                CalculateMathFunctions(MathMode.All)
                If SaveChanges() Then
                    UpdateNavBar()
                End If
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' FormClosing asks again when ConfirmCancel is TRUE, so with that preference the user
            ' confirms twice.
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub
    ''' <summary>
    ''' QuickPrintLandscape is written as TRUE the first time it is read empty, so landscape is the
    ''' default.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim bLandscape As Boolean = False
            Try
                If Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then Me.PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                bLandscape = IIf(Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
            End Try
            ' Margins are in hundredths of an inch, so 30 on each side is 0.3 inch.
            Dim cPrintMargins As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = cPrintMargins
            Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bLandscape
            ' The bar and designer toolbar are hidden and the back colour is set to white, and
            ' DoEvents lets pending paint messages run so the capture shows the change. The
            ' Finally restores the bars and colour even when printing throws.
            Me.usrPanelNavBar.Visible = False
            Me.usrPanelNavBar.Visible = False
            If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If
            Dim cColor As Color = Me.BackColor
            Me.BackColor = Color.White
            Application.DoEvents()
            Try
                Me.PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If
                Me.usrPanelNavBar.Visible = True
                Me.BackColor = cColor
            End Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
    ''' <summary>
    ''' Validate commits edits, but the record is not saved. The first linked contact, company and
    ''' group, when present, go to the print dialog with the current record. The sub-entity list and
    ''' manager passed are Nothing.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            If Me.Validate Then
                Dim SubEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim Contact As Contact = Nothing
                Dim Company As Company = Nothing
                Dim Group As Group = Nothing
                Dim l1 As ContactList = Nothing
                Dim l2 As CompanyList = Nothing
                Dim l3 As GroupList = Nothing

                l1 = EntityBindingSource.Current.GetContacts(Nothing)
                l2 = EntityBindingSource.Current.GetCompanies(Nothing)
                l3 = EntityBindingSource.Current.GetGroups(Nothing)

                If Not l1 Is Nothing Then
                    If l1.Count > 0 Then Contact = l1(0)
                End If
                If Not l2 Is Nothing Then
                    If l2.Count > 0 Then Company = l2(0)
                End If
                If Not l3 Is Nothing Then
                    If l3.Count > 0 Then Group = l3(0)
                End If
                Dim Dialog As New Gallanex.Common.DocEngine.frmDialogPrintEntity(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ACTData.ACTTableName.TBL_CUSTOM, String.Empty, Nothing, EntityBindingSource.Current, Me.EntityManager, Me.ParentEntityItem, Me.ParentEntityManager, SubEntityList, SubEntityManager, Nothing, Nothing, Contact, Company, Group, Me.PreferencesNetwork, Me.Preferences_Entity, 0, 0, 0)
                Dialog.ShowDialog()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the parent's ID and entity name from the current record's ParentEntityID and
    ''' ParentEntityName fields. It then loads that entity's manager and the item by Guid and opens
    ''' the item in another editor. An ID that is not a valid Guid throws inside New Guid and is
    ''' logged.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(EntityBindingSource.Current).ToString()
            End If
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                ParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(EntityBindingSource.Current)
            End If
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ParentSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, ParentEntityName)
                Dim ParentSubEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(ParentEntityID), ParentSubEntityManager)
                If Not ParentSubEntityItem Is Nothing Then
                    CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ParentSubEntityItem, Nothing, ParentSubEntityManager)
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub
    Private Sub usrBtnDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        ' The layout path is the workgroup folder plus \Gallanex\Toolkit\, the entity name and
        ' the chosen file, such as \Gallanex\Toolkit\CONTACT\Sales.xml.
        LayoutChanged(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\" + Me.EntityName + "\" + LayoutFileName)
    End Sub
    ''' <summary>
    ''' Switches only when the new layout exists or can be created. Context, handlers and bindings
    ''' are removed first. The old controls are disposed from last to first, because disposing a
    ''' child removes it from the collection and shifts later indexes. A white panel covers the form
    ''' while the new layout is built, bound, given its bar and refreshed, and the panel is removed
    ''' at the end.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If Me.CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                Cursor.Current = Cursors.WaitCursor
                Me.CurrentLayoutFileName = LayoutFileNameAndPath
                UnBindControls()
                For iControl As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(iControl).Dispose()
                Next
                Me.Controls.Clear()
                Dim pControlList As New Panel
                pControlList.BackColor = Color.White
                Me.Controls.Add(pControlList)
                pControlList.Dock = DockStyle.Fill
                pControlList.Visible = True
                pControlList.BringToFront()
                ' Cleared so that PopulateControls binds the new controls. Without this,
                ' SetBinding would return at once.
                BindingsControlsCompleted = False
                PopulateControls()
                NavBarAdd()
                UpdateNavBar()
                Me.Controls.Remove(pControlList)
                pControlList.Dispose()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Visits every control recursively and asks each AttachedToCustomTable control to refresh
    ''' itself.
    ''' </summary>
    Public Sub RefreshAll()
        Try
            For Each cControl As Control In Me.Controls
                RefreshControl(cControl)
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_RefreshAll")
        End Try
    End Sub
    Private Sub RefreshControl(ByVal cControl As Control)
        Try
            If TypeOf cControl Is CustomControls.AttachedToCustomTable Then
                DirectCast(cControl, CustomControls.AttachedToCustomTable).RefreshUI()
            End If
            If cControl.HasChildren Then
                For Each cControlTmp As Control In cControl.Controls
                    RefreshControl(cControlTmp)
                Next
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_RefreshControl")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the rows on first use, then passes them, the current record and this form to the Math
    ''' helper for the mode, always with the custom table type. FieldChanged passes no field, unlike
    ''' the sender overload. When the failure message starts with a missing file or assembly, an
    ''' error form is shown, and OK sets this entity's formula language preference to C#.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            End If

            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(Me.HostApplication,
                                               Me.HostFramework, oDSMathFunctions, EntityBindingSource.Current, Me.EntityManager,
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               ACTData.ACTTableName.TBL_CUSTOM, _
                                               Me)
                Case MathMode.FormClose

                    Math.CalcuateOnFormClose(Me.HostApplication,
                                               Me.HostFramework, oDSMathFunctions, EntityBindingSource.Current, Me.EntityManager,
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               ACTData.ACTTableName.TBL_CUSTOM, _
                                               Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(Me.HostApplication,
                                               Me.HostFramework, oDSMathFunctions, EntityBindingSource.Current, Me.EntityManager,
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               Nothing, _
                                               ACTData.ACTTableName.TBL_CUSTOM, _
                                               Me)
                Case MathMode.All
                    ' All runs every row in table order, whatever its Active or ActiveFieldChanged
                    ' flags.
                    For Each MathRow As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(Me.HostApplication,
                                               Me.HostFramework,
                                               MathRow, EntityBindingSource.Current,
                                               Me.EntityManager,
                                               Nothing, _
                                             Nothing, _
                                             Nothing, _
                                             Nothing, _
                                             Nothing, _
                                             Nothing, _
                                             ACTData.ACTTableName.TBL_CUSTOM, _
                                             Me)
                    Next
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frmError As New Gallanex.Common.Utilities.frmErrorVB(ex, "RunMath_Contact")

                If frmError.ShowDialog(Me.HostApplication) = DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Validated handler attached by BindControl. It passes the descriptor of the control's
    ''' ACTField as the changed field. It does not load the math rows itself, because the handler is
    ''' attached only after FieldCalculationType has already loaded them.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cString As String = String.Empty
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then
                Exit Sub
            End If
            cString = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If Not cString Is Nothing Then
                Dim CustomField As Object = CustomSubEntity.GetFieldDescriptorByAlias(cString, EntityManager)
                Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, oDSMathFunctions, EntityBindingSource.Current, Me.EntityManager, Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, _
                                   Nothing, CustomField, _
                                   ACTData.ACTTableName.TBL_CUSTOM, _
                                   Me)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frmError As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")

                If frmError.ShowDialog(Me.HostApplication) = DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks spelling in each top-level TextBoxGallanex without clearing ignore lists first,
    ''' unlike the navigation bar's spell button. Failures on a control are ignored.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each cControl As Control In Me.Controls
            If TypeOf cControl Is TextBoxGallanex Then
                Try
                    Me.SpellChecker1.Check(cControl)
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub
End Class
