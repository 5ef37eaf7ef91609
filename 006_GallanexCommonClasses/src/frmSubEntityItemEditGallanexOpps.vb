Imports Act.UI
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports System.IO
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.CustomControls

''' <summary>
''' Editing window for one record at a time, built on FormDataEntryGallanex. The errorProvider1 and
''' PrintForm1 members it uses are reached through Me. Almost all of its state comes in through the
''' long constructor below.
''' </summary>
Public Class frmSubEntityItemEditGallanexOpps
    Inherits CustomControls.FormDataEntryGallanex

    '*********************************************************************************
    'Originaly frmEntitytItemEditGallanex
    'This version has been modified
    '
    'This is the base form for custom entity windows.
    'It should be used as a backbone for the build of actual entity forms.
    '*********************************************************************************
#Region "Properties and Declarations"
    ''' <summary>
    ''' The two arguments are not stored, so HostApplication and HostFramework stay Nothing until
    ''' their properties are set. Anything that reads them, such as EntityName, the preference paths
    ''' or the nav bar, needs those properties set first.
    ''' </summary>
    Public Sub New(HostApplication As Object, HostFramework As Act.Framework.ActFramework)
        MyBase.New()
    End Sub

#Region " Custom Sub-Entity Events "
    ''' <summary>
    ''' Record-level events carry a CustomEntityItemEventArgs that holds the current record, the
    ''' parent item, the entity name, the manager and the binding source. The UI delegate takes
    ''' plain EventArgs, but EventFormOpen and EventFormClose are raised with a
    ''' CustomEntityItemEventArgs instance, so a subscriber can cast the argument to reach the
    ''' record and set Cancel.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' For most record events the sender is the record itself, taken from
    ''' EntityBindingSource.Current, not the form. CustomSubEntityDelete passes the removed record.
    ''' CurrentFieldValidating and CurrentFieldValidated pass the control being validated.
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
    ''' Open and close raise these back to back: first the frmSubEntityItemEditGallanex event with
    ''' empty arguments, then the Event one with item arguments. Cancel on those arguments is read
    ''' only on close.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler
#End Region

    ''' <summary>
    ''' Both fields are WithEvents and are filled by NavBarAdd from controls found on the form. Each
    ''' new assignment, for example after a layout change, moves every Handles clause below onto the
    ''' new control. While a field is Nothing, its buttons raise nothing into this form.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact

    ''' <summary>
    ''' Used only as a fallback: EntityName returns it when there is no EntityManager and
    ''' HostTableName is not contact, company, group or opportunity. EntityDisplayName returns it
    ''' whenever there is no manager.
    ''' </summary>
    Private _EntityName As String = String.Empty
    Friend _HostFramework As Act.Framework.ActFramework
    Friend _HostApplication As Object
    ''' <summary>
    ''' Selects how BindControl looks up field descriptors, with custom entities by alias in the
    ''' manager and contacts through the contact descriptors. It also decides the EntityName
    ''' fallback.
    ''' </summary>
    Friend HostTableName As ACTData.ACTTableName

    Friend Preferences_Entity As Preferences_View 'Holds custom view properties like window height and selected preference files
    Friend PreferencesNetwork As Preferences_Impact 'Holds application wide properties like mail settings
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ShowRecord
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.ShowRecordTab
    ''' <summary>
    ''' Declared WithEvents, so the DataError, DataMemberChanged and CurrentChanged handlers follow
    ''' whatever source is assigned. Setting it to Nothing through ClearEntityBindingSource detaches
    ''' them.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource

    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Mirrored onto the nav bar by the isDirty property each time it is set.
    ''' </summary>
    Private _isDirty As Boolean = False
    Friend _isNew As Boolean = False 'flags to identify a new record
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    ''' <summary>
    ''' Shared, so one Activity value is seen by every instance of this window.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity
    Private _RememberLastPosition As Boolean = True

    ''' <summary>
    ''' Queued with BeginInvoke by FormClosing after the user declines to cancel, so it runs on a
    ''' later pass of the message loop, once both Closing handlers have read Abort. It clears Abort
    ''' only, so a result chosen in the meantime, such as OK from Save and Close, is left alone.
    ''' </summary>
    Private Sub ResetAbortResult()
        If Me.DialogResult = DialogResult.Abort Then Me.DialogResult = DialogResult.None
    End Sub

    ''' <summary>
    ''' Table 0 holds the formula rows, with the columns Active, ActiveFieldChanged, Formula and
    ''' ResultField read below. It is loaded lazily by FieldCalculationType or
    ''' CalculateMathFunctions for the current EntityName, and reloaded after the designer closes.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Full path of the layout file in use. It changes only after CurrentLayoutFileExists succeeds.
    ''' Its base name is part of the preference key under which window bounds are stored.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty

#End Region

#Region " Properties "
    ''' <summary>
    ''' Only passed on to the print dialog and to the parent-record editor. This form does not read
    ''' it anywhere else.
    ''' </summary>
    Public Property EntityViewMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)
            _EntityViewMode = Value
        End Set
    End Property

    Friend Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            EntityTabMode = _EntityTabMode
        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Shared Instance of the Activity class for this class.
    ''' </summary>
    ''' <remarks></remarks>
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


    ''' <summary>
    ''' Proper-cases the managed entity's name. Unlike EntityName, it has no fallback, so it needs a
    ''' non-null EntityManager.
    ''' </summary>
    Public Function GetEntityName() As String
        GetEntityName = Gallanex.Common.Utilities.Strings.ProperCase(Me.EntityManager.ManagedEntity.Name)
    End Function
    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        GetEntityManager = _EntityManager
    End Function
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        GetEntityDescriptor = _EntityDescriptor
    End Function
    ''' <summary>
    ''' CType on the bound object returns Nothing when there is no current record. It throws
    ''' InvalidCastException when the source holds contacts, as it does after the contact overload
    ''' of ShowEntityDialog.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        GetEntityItem = CType(EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function
    Public Function GetEntityBindingSource() As BindingSource
        Return Me.EntityBindingSource
    End Function
    ''' <summary>
    ''' The field is WithEvents, so this also detaches the binding-source event handlers. Members
    ''' that read EntityBindingSource.Current afterwards run into their catch blocks.
    ''' </summary>
    Public Sub ClearEntityBindingSource()
        Me.EntityBindingSource = Nothing
    End Sub
    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        GetEntityGridEx = _EntityGridEx
    End Function
    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        GetParentEntityManager = _ParentEntityManager
    End Function
    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        GetParentEntityItem = _ParentEntityItem
    End Function
    Public Function GetHostFramework() As Act.Framework.ActFramework
        GetHostFramework = Me.HostFramework
    End Function
    ''' <summary>
    ''' Throws InvalidCastException if HostApplication holds anything other than an ActApplication.
    ''' </summary>
    Public Function GetHostApplication() As Act.UI.ActApplication
        GetHostApplication = CType(Me.HostApplication, Act.UI.ActApplication)
    End Function

    ''' <summary>
    ''' Typed as Object. Later calls reach UINoteManager and ActFramework on it through late
    ''' binding, and it is cast to Form wherever it serves as the owner of a dialog.
    ''' </summary>
    Public Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As Object)
            _HostApplication = Value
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

    Public Function GetIsNew() As Boolean
        GetIsNew = _isNew
    End Function


    ''' <summary>
    ''' A property with a parameter: the getter ignores the argument. The setter uses it only as the
    ''' event sender when the new value is True, so only a True assignment raises
    ''' CustomSubEntityIsDirty. Both True and False are passed to the nav bar.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
            If Value = True Then
                ' The last two arguments, a grid and grid preferences, are Nothing, because
                ' dirty-state subscribers get only record context.
                Dim oImpactEventArgs As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, oImpactEventArgs)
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
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = value
        End Set
    End Property


#Region " Custom Entity Objects "

    ''' <summary>
    ''' Resolution order is the manager's entity name first, then a fixed upper-case name for the
    ''' four standard tables, then the stored _EntityName. For example, with no manager and
    ''' HostTableName set to TBL_CONTACT the result is CONTACT whatever was assigned. The result
    ''' feeds preference keys, layout folders, formula lookup and descriptor lookup.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If (Not Me.EntityManager Is Nothing) Then
                EntityName = Me.EntityManager.ManagedEntity.Name
            Else

                Select Case HostTableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        Return "CONTACT"
                    Case ACTData.ACTTableName.TBL_COMPANY
                        Return "COMPANY"
                    Case ACTData.ACTTableName.TBL_GROUP
                        Return "GROUP"
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        Return "OPPORTUNITY"
                    Case Else
                        EntityName = Me._EntityName
                End Select


            End If
        End Get
        Set(ByVal Value As String)
            Me._EntityName = Value
        End Set
    End Property

    ''' <summary>
    ''' When there is no manager this returns _EntityName directly, with none of the table mapping
    ''' that EntityName applies.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Not Me.EntityManager Is Nothing Then
                EntityDisplayName = Me.EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            EntityDescriptor = _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            Me._EntityDescriptor = Value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            EntityManager = _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = Value
        End Set
    End Property

    Private Property EntityBindingSource() As BindingSource
        Get
            EntityBindingSource = _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            Me._EntityBindingSource = Value
        End Set
    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            ParentEntityItem = _ParentEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            Me._ParentEntityItem = Value
        End Set
    End Property

    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            ParentEntityManager = _ParentEntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._ParentEntityManager = Value
        End Set
    End Property

    Private Property ACTTable() As String
        Get
            ACTTable = _ACTTable
        End Get
        Set(ByVal Value As String)
            Me._ACTTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the previous path when the new one neither exists nor can be produced by the designer.
    ''' It does not rebuild the controls; LayoutChanged does that.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(CurrentLayoutFileName As String)
        If Me.CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub

    ''' <summary>
    ''' When the file is missing, a DesignerShell is built for that path and the file is checked
    ''' again, so a file written while the shell was being built counts as present. The shell object
    ''' is not kept. File.Exists returns False for an empty path, so an empty name also goes through
    ''' the designer step. Any exception is logged, and the function then ends without a Return,
    ''' which yields False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(CurrentLayoutFileName As String) As Boolean
        Try
            If System.IO.File.Exists(CurrentLayoutFileName) Then
                Return True
            Else
                If Not System.IO.File.Exists(CurrentLayoutFileName) Then
                    Dim designer As Gallanex.UI.Designer.DesignerShell = New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, HostTableName, EntityName, CType(HostApplication, ActApplication), HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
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
    End Function
#End Region

#End Region

#Region "Initialization"


    ''' <summary>
    ''' Order matters: host objects and the manager come first, because EntityName and then the
    ''' descriptor lookup depend on them. The layout path and the error provider come next,
    ''' preferences are created when they were passed as Nothing, and only then are the controls
    ''' built and the nav bar attached.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As ACTData.ACTTableName, _
                   ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, _
                   ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex, _
                   ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, ByVal Preferences_Entity As Preferences_View, ByVal Preferences As Preferences_Impact, ByVal CurrentLayoutFileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            EntityBindingSource = cBindingSource
            ' EntityManager must be set before the next line: EntityName reads it, and the
            ' descriptor is looked up by that name.
            EntityManager = cEntityManager

            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)

            EntityGridEx = cEntityGridEx
            ParentEntityManager = cParentEntityManager
            ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences


            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode

            ' When the file is absent and the designer does not produce it, CurrentLayoutFileName
            ' stays empty. PopulateControls then reports that no file name was passed, not that
            ' the file is missing.
            If Me.CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If

            ' The error provider is pointed at the same data source and member as the binding
            ' source, so it can show errors reported by the bound records. SaveChanges later reads
            ' these errors back from the top-level controls.
            If (Not Me.EntityBindingSource Is Nothing) Then
                Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            End If

            ' The local path is built from the user's preference folder plus the support folder
            ' plus a Gallanex.UI.Toolkit subfolder. The network path is the workgroup
            ' supplemental-files folder.
            Dim LocalPreferencesPath As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
            Dim NetworkPreferencesPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()

            ' A caller may pass Nothing; a fresh set is then created from both paths and the
            ' current database.
            If PreferencesNetwork Is Nothing Then PreferencesNetwork = New Preferences_Impact(LocalPreferencesPath, NetworkPreferencesPath, HostFramework.CurrentDatabase)

            ' When the stored shared folder does not exist, it is redirected to the
            ' Gallanex\Toolkit folder under the workgroup path.
            If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = NetworkPreferencesPath & "\Gallanex\Toolkit\"
            End If

            ' Created after the network preferences because it takes their SharedPreferences
            ' value, and after the manager because it is keyed by EntityName.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(LocalPreferencesPath, NetworkPreferencesPath, HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, String.Empty)

        Catch ex As Exception
            ' The bare Throw keeps the original stack trace, and any setup failure aborts
            ' construction of the window.
            Throw
        End Try

        Try

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:Load.SpellCheker")
        End Try

        ' Layout is suspended while the layout file adds its controls, so the form is laid out
        ' once at ResumeLayout and not after every addition.
        Me.SuspendLayout()

        ' PopulateControls must run before NavBarAdd, because the nav bar is found among, or
        ' created next to, the controls the layout loads. UpdateNavBar needs the fields that
        ' NavBarAdd assigns.
        Me.PopulateControls()

        Me.NavBarAdd()
        Me.UpdateNavBar()

        Me.FormBorderStyle = FormBorderStyle.Sizable

        Me.ResumeLayout()

        Try
            ' Optional window icon named after the entity, e.g. Invoices.jpg for an entity named
            ' Invoices, in the workgroup Gallanex\Toolkit folder.
            Dim NetworkIconPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & ".jpg"
            If System.IO.File.Exists(NetworkIconPath) Then
                ' A read or conversion failure is only logged; the window then keeps its default
                ' icon.
                Dim oBitmap As Bitmap = Nothing
                Using fs As New System.IO.FileStream(NetworkIconPath, System.IO.FileMode.Open)
                    oBitmap = Image.FromStream(fs)
                End Using
                Me.Icon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(oBitmap)
                oBitmap.Dispose()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:Icon.FromHandle")
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point for rebuilding from outside the form. The string argument is ignored.
    ''' </summary>
    Public Sub PopulateControls(ss As String)

        PopulateControls()
    End Sub

    ''' <summary>
    ''' The FormLayoutSync instance is dropped right after construction, so all of its work on the
    ''' form happens inside its constructor. Binding and nav-bar updates run only when a binding
    ''' source exists. SetBinding binds at most once until LayoutChanged clears its flag. The window
    ''' title comes from the manager and needs a non-null EntityManager; a failure here is logged.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            If Me.CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Dim layoutFormSync As New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                layoutFormSync = Nothing

                Me.FormBorderStyle = FormBorderStyle.Sizable
                Me.AutoScroll = True
                Me.ControlBox = True

                If Not Me.EntityBindingSource Is Nothing Then
                    Me.SetBinding()

                    Me.UpdateNavBar()
                End If
            Else
                ' The empty-name message appears both when no path was given and when a given path
                ' could not be found or created, because in both cases the stored name stays
                ' empty.
                If CurrentLayoutFileName = String.Empty Then
                    System.Windows.Forms.MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    System.Windows.Forms.MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If


            Me.Text = Me.EntityManager.ManagedEntity.DisplayName
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub


#End Region

#Region "Show Entity"

    ''' <summary>
    ''' Shows the Dialog to add a new record.
    ''' Then creates list structure for new record
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowEntity()

        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
        Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
        RaiseEvent EventFormOpen(Me, GallanexEvent)

        Me.CalculateMathFunctions(MathMode.FormOpen)


        Try
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal

            Me.BringToFront()
            Me.Activate()

            Me.Show()
        Catch ex1 As System.FormatException
            If System.Windows.Forms.MessageBox.Show(ex1.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", _
                                                         "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                ' Only the top-level controls lose their bindings; controls nested in panels or
                ' tabs keep theirs.
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.Show()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntity:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch ex2 As System.OutOfMemoryException
            System.Windows.Forms.MessageBox.Show(ex2.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try

        Return DialogResult.Cancel

    End Function


    ''' <summary>
    ''' Replaces the data source with the list and moves to the item found by IndexOfKey on its ID.
    ''' ResetCurrentItem makes the bound controls re-read the record. With a Nothing item, the
    ''' current source and position are kept. A Nothing list is logged and returns Abort before
    ''' anything is shown. A failure while positioning is shown to the user, and the window still
    ''' opens.
    ''' </summary>
    Public Function ShowEntity(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult
        Try
            If Not (SubEntityItem Is Nothing) Then
                If Not (SubEntityList Is Nothing) Then
                    Me.EntityBindingSource.DataSource = SubEntityList
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew
                Me.EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            ' The open events and FormOpen formulas run after positioning, so subscribers and
            ' formulas see the record the caller asked for.
            Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, GallanexEvent)
            Me.CalculateMathFunctions(MathMode.FormOpen)
            ' Esc is routed to a designer button named ButtonCancelGallanex1 when the layout
            ' contains one.
            Me.CancelButton = ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me)

            ' The window is shown modeless, so the method returns Cancel as soon as Show succeeds,
            ' and None if Show throws.
            Dim dresult As DialogResult = DialogResult.Cancel

            Try
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal

                Me.BringToFront()
                Me.Activate()

                ' Navigation buttons are hidden on this modeless path only; the modal overloads
                ' leave them as they are.
                Me.usrPanelNavBar.ACTShowNavigationButton = False
                ' The cast to Form throws when HostApplication is not a Form; the inner catch then
                ' turns that into None.
                Me.Show(CType(Me.HostApplication, Windows.Forms.Form))
            Catch ex As Exception
                dresult = Windows.Forms.DialogResult.None
            End Try

            Return dresult
        Catch ex As System.FormatException
            If System.Windows.Forms.MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", _
                                                         "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.ShowDialog()
                Catch ex3 As Exception
                    LogError.Write(ex3, "ShowEntityDialog:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch ex1 As System.OutOfMemoryException
            System.Windows.Forms.MessageBox.Show(ex1.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.PermissionDeniedException
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel
        Catch ex2 As Exception
            LogError.Write(ex2, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Unlike the sub-entity overloads, this one sets the data source only when none is set yet, so
    ''' a list the window already holds is kept. The position lookup casts ContactList to
    ''' DataList(Of IData); if that cast fails, the error is shown, and the window still opens at
    ''' its current position. This path sets no CancelButton.
    ''' </summary>
    Public Overloads Function ShowEntityDialog(ByVal Contact As Act.Framework.Contacts.Contact, ByVal ContactList As Act.Framework.Contacts.ContactList) As DialogResult
        Try
            If Not (Contact Is Nothing) Then
                If Not (ContactList Is Nothing) Then
                    If Me.EntityBindingSource.DataSource Is Nothing Then
                        Me.EntityBindingSource.DataSource = ContactList
                    End If
                Else
                    LogError.Write(New Exception("Error: ContactList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = Contact.IsNew
                Me.EntityBindingSource.Position = CType(ContactList, Act.Shared.Collections.DataList(Of Act.Shared.Collections.IData)).IndexOfKey(Contact.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, GallanexEvent)

            Me.CalculateMathFunctions(MathMode.FormOpen)

            If Not Me.HostApplication Is Nothing Then
                ' Modal with the host window as owner when there is one. The value returned is
                ' whatever DialogResult the window closed with.
                Return Me.ShowDialog(CType(Me.HostApplication, Windows.Forms.Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch ex4 As System.FormatException
            If System.Windows.Forms.MessageBox.Show(ex4.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", _
                                                         "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.ShowDialog()
                Catch ex3 As Exception
                    LogError.Write(ex3, "ShowEntityDialog:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch ex1 As System.OutOfMemoryException
            System.Windows.Forms.MessageBox.Show(ex1.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.PermissionDeniedException
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel
        Catch ex2 As Exception
            LogError.Write(ex2, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try

        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Same positioning and open sequence as the modeless ShowEntity overload, but shown modally.
    ''' Its result is what the window closed with, or None if ShowDialog throws.
    ''' </summary>
    Public Overloads Function ShowEntityDialog(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult
        Try
            If Not (SubEntityItem Is Nothing) Then
                If Not (SubEntityList Is Nothing) Then
                    Me.EntityBindingSource.DataSource = SubEntityList
                Else
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If
                _isNew = SubEntityItem.IsNew
                Me.EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                Me.EntityBindingSource.ResetCurrentItem()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            System.Windows.Forms.MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
            Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
            RaiseEvent EventFormOpen(Me, GallanexEvent)

            Me.CalculateMathFunctions(MathMode.FormOpen)

            Me.CancelButton = ACTAPPFunctions.FindControlByName("ButtonCancelGallanex1", Me)

            Dim dresult As DialogResult = DialogResult.None
            Try
                If Not Me.HostApplication Is Nothing Then
                    dresult = Me.ShowDialog(CType(Me.HostApplication, Windows.Forms.Form))
                Else
                    dresult = Me.ShowDialog()
                End If
            Catch ex As Exception
                dresult = Windows.Forms.DialogResult.None
            End Try
            Return dresult
        Catch ex4 As System.FormatException
            If System.Windows.Forms.MessageBox.Show(ex4.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", _
                                                         "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.ShowDialog()
                Catch ex3 As Exception
                    LogError.Write(ex3, "ShowEntityDialog:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch ex1 As System.OutOfMemoryException
            System.Windows.Forms.MessageBox.Show(ex1.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.PermissionDeniedException
            System.Windows.Forms.MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel
        Catch ex2 As Exception
            LogError.Write(ex2, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try

        Return DialogResult.Cancel
    End Function
#End Region

#Region "Form Events"


    ''' <summary>
    ''' Reset form to previous size and location
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetLocation()
        Try
            If Gallanex.Common.Utilities.Computer.isMobile() Then
                Me.DesktopBounds = CType(Me.HostApplication, Windows.Forms.Form).DesktopBounds
                Me.Location = CType(Me.HostApplication, Windows.Forms.Form).Location
            Else
                ' Key example: a form named frmX showing entity Invoices with layout
                ' ...\Invoices\Default.xml gives frmX_Invoices_Default, which is then suffixed
                ' with .X, .Y, .Width, .Height or .Maximized.
                Dim sWindowName As String = Me.Name & "_" & Me.EntityName & "_" & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(CurrentLayoutFileName)

                If Me.Preferences_Entity.GetValue(sWindowName & ".X") <> String.Empty Then
                    If Me.Preferences_Entity.GetValue(sWindowName & ".Maximized") = "TRUE" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else

                        ' And, not AndAlso, so both values are converted; a non-numeric Y throws
                        ' even when X is 0.
                        If CInt(Me.Preferences_Entity.GetValue(sWindowName & ".X")) > 0 And CInt(Me.Preferences_Entity.GetValue(sWindowName & ".Y")) > 0 Then
                            ' The current bounds are kept so they can be put back if the restored
                            ' rectangle lies off every screen.
                            Dim SavedDesktopBound As System.Drawing.Rectangle = Me.DesktopBounds
                            Dim SavedLocation As System.Drawing.Point = Me.Location

                            ' Example: stored X=120, Y=80, Width=900, Height=600 gives bounds of
                            ' 120,80 at 900 by 600.
                            Me.DesktopBounds = New System.Drawing.Rectangle(CInt(Me.Preferences_Entity.GetValue(sWindowName & ".X")), CInt(Me.Preferences_Entity.GetValue(sWindowName & ".Y")), CInt(Me.Preferences_Entity.GetValue(sWindowName & ".Width")), CInt(Me.Preferences_Entity.GetValue(sWindowName & ".Height")))

                            Me.Location = New System.Drawing.Point(CInt(Me.Preferences_Entity.GetValue(sWindowName & ".X")), CInt(Me.Preferences_Entity.GetValue(sWindowName & ".Y")))

                            If Not (IsOnScreen(Me)) Then
                                Me.DesktopBounds = SavedDesktopBound
                                Me.Location = SavedLocation
                            End If
                        End If
                    End If
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Restores the Entity Edit window location on load.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ResetLocation()
    End Sub
    ''' <summary>
    ''' True only when the whole form rectangle fits inside a single screen's working area, which
    ''' excludes the taskbar. With two 1920-pixel screens side by side, a form at X=1800 that is 400
    ''' wide spans both, so no single screen contains it and the result is False.
    ''' </summary>
    Public Function IsOnScreen(form As System.Windows.Forms.Form) As Boolean
        Dim aScreenAreas As System.Windows.Forms.Screen()
        aScreenAreas = System.Windows.Forms.Screen.AllScreens()
        Dim oScreen As System.Windows.Forms.Screen

        For Each oScreen In aScreenAreas
            Dim formRectangle As New Rectangle(form.Left, form.Top, form.Width, form.Height)

            If oScreen.WorkingArea.Contains(formRectangle) Then
                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Save changes on close
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim result As DialogResult

        Try
            ' FormClosing sets Abort when the user declines to cancel. This handler then keeps the
            ' window open and skips both the save and the close events.
            If Me.DialogResult = DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            End If

            'Confirm overwrite for no save options
            If CType(Me.EntityBindingSource.Current, Act.Framework.MutableEntities.MutableEntity).HasChanges Then
                ' Yes saves and becomes OK, which takes the OK branch below; a failed save keeps
                ' the window open.
                result = MessageBox.Show("Save changes?", Me.EntityName, MessageBoxButtons.YesNo)
                ' The prompt offers only Yes and No, so one of these two branches always runs.
                Select Case result
                    Case DialogResult.Yes
                        Me.DialogResult = DialogResult.OK
                        ' With DialogResult already OK, SaveChanges performs the Update, because
                        ' it skips Update only on Cancel.
                        If Not SaveChanges() Then
                            Me.DialogResult = DialogResult.None
                            e.Cancel = True
                            Exit Sub
                        End If
                    ' No sets Cancel, which also makes FormClosing ask for confirmation when
                    ' ConfirmCancel is TRUE.
                    Case DialogResult.No
                        Me.DialogResult = DialogResult.Cancel
                End Select
            End If


            ' Cancel closes without running FormClose formulas. Its close events are raised by
            ' FormClosing once the cancel is confirmed.
            If Me.DialogResult = DialogResult.Cancel Then
                e.Cancel = False

                Exit Sub
            ElseIf Me.DialogResult = DialogResult.OK Then
                ' The events are raised before the FormClose formulas. Cancel is read after them,
                ' so a subscriber that sets Cancel keeps the window open even though the formulas
                ' have already run.
                e.Cancel = False

                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, GallanexEvent)

                Me.CalculateMathFunctions(MathMode.FormClose)

                e.Cancel = GallanexEvent.Cancel
            Else
                ' Reached with DialogResult None, for example on the title-bar close with no
                ' pending changes. A save must succeed before the close events and formulas run; a
                ' failed save keeps the window open.
                If SaveChanges() Then 'on change
                    e.Cancel = False

                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)

                    Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
                    RaiseEvent EventFormClose(Me, GallanexEvent)

                    Me.CalculateMathFunctions(MathMode.FormClose)

                    e.Cancel = GallanexEvent.Cancel
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try


        Try
            ' The key combines the form name, entity name and layout file name, e.g.
            ' frmSubEntityItemEditGallanexOpps_Invoices_Default, so each layout remembers its own
            ' bounds. This block runs even when the close was cancelled above.
            Dim sWindowName As String = Me.Name & "_" & Me.EntityName & "_" & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(CurrentLayoutFileName)

            Preferences_Entity.SetValue(sWindowName & ".X", Me.Location.X)
            Preferences_Entity.SetValue(sWindowName & ".Y", Me.Location.Y)

            ' When a control named usrDesignerToolbar is on the form, the stored height is 24
            ' pixels less than the current one, for example 624 is stored as 600.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(sWindowName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(sWindowName & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(sWindowName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(sWindowName & ".Height", Me.Size.Height - 24)
            End If

            ' Stored as the strings TRUE or FALSE, matching the exact TRUE comparison in
            ' ResetLocation.
            Preferences_Entity.SetValue(sWindowName & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Cancel pops Are you sure. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Handles the same Closing event as the handler above and acts only on a Cancel result.
        ' Answering No sets Abort, which the other handler treats as a request to stay open;
        ' Abort is cleared once this close is over, so a later close is handled again.
        If Me.DialogResult = DialogResult.Cancel Then

            ' Starts as Yes, so with confirmation off the cancel goes ahead without a prompt.
            Dim result As DialogResult = DialogResult.Yes

            ' On first use this writes FALSE into the network preferences, so confirmation stays
            ' off until someone sets ConfirmCancel to TRUE.
            If Me.PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then Me.PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")

            If Me.PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                ' The default button is No (Button2), so pressing Enter keeps the window open.
                result = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If

            If result = DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = DialogResult.Cancel

                ' Subscribers of EventFormClose can keep the window open by setting Cancel on the
                ' arguments.
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                Dim CloseEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Me.Preferences_Entity)
                RaiseEvent EventFormClose(Me, CloseEvent)
                e.Cancel = CloseEvent.Cancel

                ' The cancel notice is built with Nothing preferences and carries the record as
                ' its sender. It is raised even when an EventFormClose subscriber has just set
                ' Cancel and the window stays open.
                Dim GallanexEvent As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)

                RaiseEvent CustomSubEntityCancel(Me.EntityBindingSource.Current, GallanexEvent)

            Else
                ' Abort makes the other Closing handler return early with Cancel set. When the
                ' form has no window handle, no reset is queued, and Abort stays until
                ' DialogResult is changed elsewhere.
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If
        End If
    End Sub

#End Region

#Region " Bind Cotnrols "

    ''' <summary>
    ''' Walks the top-level controls only; UnBindControl recurses into the children of each.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            Dim cControl As Control
            For Each cControl In Me.Controls
                UnBindControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

    ''' <summary>
    ''' Guards SetBinding so that each layout is bound once. AddHandler would otherwise attach the
    ''' Validated and Validating handlers a second time, and every edit would then raise the field
    ''' events and formulas twice. LayoutChanged resets the flag before building new controls.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean

    ''' <summary>
    ''' The flag is set before the walk, so an exception partway through leaves it True, and later
    ''' calls do not retry the remaining controls.
    ''' </summary>
    Public Sub SetBinding()


        Try
            If BindingsControlsCompleted = False Then
                BindingsControlsCompleted = True

                Dim cControl As Control
                For Each cControl In Me.Controls
                    BindControl(cControl)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub


    ''' <summary>
    ''' Handles one control, then its children. First it pushes the form's context into any control
    ''' that exposes properties with the names used below. A control with a non-empty ACTField is
    ''' then wired to the field events and the formulas, enabled or disabled according to the
    ''' field's metadata, and bound to that field of the current record.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)

        Dim sACTField As String
        Dim bACTBindable As String
        Dim sACTPropertyName As String

        Try

            ' Clears any error icon left on this control.
            errorProvider1.SetError(cControl, "")

            ' Each property is set only when the control defines one with exactly that name. A
            ' custom grid that exposes EntityManager, for example, receives the form's manager,
            ' while a plain TextBox is left alone.
            If TypeDescriptor.GetProperties(cControl).Item("HostFramework") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Me.HostFramework) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("HostApplication") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Me.HostApplication) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, Me.ParentEntityManager) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, Me.ParentEntityItem) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, Me.EntityBindingSource) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, Me.EntityDescriptor) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("EntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, Me.EntityManager) 'impact start control
            If TypeDescriptor.GetProperties(cControl).Item("EntityName") IsNot Nothing Then TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, Me.EntityName) 'impact start control

            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then

                sACTField = String.Empty
                ' In VB, Nothing equals String.Empty in a string comparison, so a control whose
                ' ACTField returns Nothing is skipped just like one with an empty field name.
                sACTField = CType(TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl), String)


                If Not sACTField = String.Empty Then

                    If TypeOf cControl Is CustomControls.TextBoxGallanex Then
                        Try

                        Catch ex As Exception

                        End Try
                    End If

                    AddHandler cControl.Validated, AddressOf Me.cControl_Validated
                    AddHandler cControl.Validating, AddressOf Me.cControl_Validating
                    ' FieldCalculationType returns 1 for a field that an active formula reads and
                    ' 0 for one that it writes. For both, the formulas rerun on Validated, and the
                    ' control gets a formula colour only while its back colour is still white, so
                    ' colours chosen in the designer are kept. -1 and the inactive-row codes -9
                    ' and -8 get neither the handler nor the colour.
                    Select Case FieldCalculationType(sACTField)
                        Case 1
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions

                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaFieldActiveBackground
                            End If

                        Case 0
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions

                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1

                    End Select

                    ' The bindable flag is kept as a string: CType(False, String) gives False, a
                    ' Boolean True read from ACTBindable becomes True, and CType(..., Boolean)
                    ' turns either back into a Boolean when it is tested.
                    bACTBindable = CType(False, String)
                    If TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then
                        bACTBindable = CType(TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl), String)
                    End If
                    ' Bound control property, Text unless the control names another one in
                    ' ACTPropertyName, for example Checked or Value.
                    sACTPropertyName = "Text"
                    If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then
                        sACTPropertyName = CType(TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl), String)
                    End If

                    If sACTField.ToUpper = "CREATEUSERNAME" Or sACTField.ToUpper = "EDITUSERNAME" Or sACTField.ToUpper = "MANAGERUSERNAME" Then
                        bACTBindable = CType(False, String) 'a bug in ACT!(2011) wont let these get bound
                    End If

                    Dim bIsActField2 As Boolean = False
                    Dim bIsReadOnly2 As Boolean = False
                    ' Only custom-entity and contact windows look up a descriptor. For company,
                    ' group or opportunity tables bIsActField2 stays False, so no data binding is
                    ' added there.
                    Select Case Me.HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, Me.EntityManager)
                            If Not fieldDescriptor Is Nothing Then
                                bIsActField2 = True
                                bIsReadOnly2 = fieldDescriptor.IsReadOnly
                            End If
                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim fieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(Me.HostFramework, sACTField)
                            If Not fieldDescriptor Is Nothing Then
                                bIsActField2 = True
                                bIsReadOnly2 = fieldDescriptor.IsReadOnly
                            End If
                    End Select

                    ' A real field that is read-only disables the control. A control that matches
                    ' no field but is marked bindable is enabled. Enabled is set late-bound
                    ' through CObj.
                    If bIsActField2 Then
                        If bIsReadOnly2 Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        If CType(bACTBindable, Boolean) Then
                            CObj(cControl).Enabled = True
                        End If
                    End If

                    ' The binding is added only when the control is bindable, names a property and
                    ' matches a real field, and only when it has no bindings yet, so bindings
                    ' defined in the layout are kept. OnValidation writes the value into the
                    ' record only when the control validates, which is why SaveChanges calls
                    ' Validate before it saves.
                    If CType(bACTBindable, Boolean) And Not sACTPropertyName = String.Empty And bIsActField2 Then
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New System.Windows.Forms.Binding(sACTPropertyName, Me.EntityBindingSource, sACTField, False, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
                        End If
                    End If

                End If
            End If

            ' Recurses into container controls such as panels and tab pages, so nested controls
            ' are bound too.
            If cControl.HasChildren Then
                Dim ctrl2 As Control
                For Each ctrl2 In cControl.Controls
                    BindControl(ctrl2)
                Next
            End If

        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex2 As Exception
            LogError.Write(ex2, "SetBinding")
        End Try
    End Sub
    ''' <summary>
    ''' Undoes BindControl before LayoutChanged disposes the controls. It removes the Validated
    ''' handlers that BindControl attached, clears every data binding and recurses into children.
    ''' Controls whose ACTField resolves to a field of the entity are also hidden.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Dim sACTField As String
        Dim bACTBindable As String
        Dim sACTPropertyName As String
        Dim bIsActField As Boolean

        Try
            bIsActField = False

            sACTField = String.Empty
            If TypeDescriptor.GetProperties(cControl).Item("ACTField") IsNot Nothing Then
                sACTField = CType(TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl), String)
                If Not sACTField = String.Empty Then


                    bIsActField = False
                    ' RemoveHandler with the same AddressOf target removes one earlier
                    ' registration of that handler.
                    RemoveHandler cControl.Validated, AddressOf Me.cControl_Validated
                    Select Case FieldCalculationType(sACTField)
                        Case 1
                            RemoveHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaFieldActiveBackground
                            End If

                        Case 0
                            RemoveHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                    End Select
                End If

            End If

            bACTBindable = CType(False, String)
            If TypeDescriptor.GetProperties(cControl).Item("ACTBindable") IsNot Nothing Then
                bACTBindable = CType(TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl), String)
            End If
            sACTPropertyName = "Text"
            If TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") IsNot Nothing Then
                sACTPropertyName = CType(TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl), String)
            End If

            ' sACTField starts as String.Empty and not Nothing, so this block and the next one run
            ' for controls without an ACTField too, which means a lookup with an empty alias.
            If CType(sACTField, String) IsNot Nothing Then
                If CType(sACTField, String).ToString.ToUpper = "CREATEUSERNAME" Or CType(sACTField, String).ToString.ToUpper = "EDITUSERNAME" Or CType(sACTField, String).ToString.ToUpper = "MANAGERUSERNAME" Then
                    bACTBindable = CType(False, String) 'a bug in ACT!(2011) wont let these get bound
                End If
            End If

            If Not sACTField Is Nothing Then
                Dim fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, Me.EntityManager)

                If Not fieldDescriptor Is Nothing Then
                    cControl.Visible = False
                    If fieldDescriptor.IsReadOnly Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    If Not sACTField = String.Empty Then
                        If CType(bACTBindable, Boolean) Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                End If

                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If

            If cControl.HasChildren Then
                Dim ctrl2 As Control
                For Each ctrl2 In cControl.Controls
                    UnBindControl(ctrl2)
                Next
            End If


        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex2 As Exception
            LogError.Write(ex2, "UnBindControl")
        End Try
    End Sub


    ''' <summary>
    ''' Scans every formula row, and the last test that matches decides the result. For active rows,
    ''' a formula that mentions the field after a dot or in brackets marks it as an input (1).
    ''' SETVALUE with the quoted display name, or a name inside ResultField, marks it as a result
    ''' (0), overriding an earlier 1. Matching is by substring after ToUpper, so a field named PRICE
    ''' also matches .PRICETOTAL. Any exception returns -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        Try
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

            Dim fieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)

            If Not fieldDescriptor Is Nothing Then

                Dim oRow As DataRow

                Dim bIsResultField As Integer = -1

                For Each oRow In oDSMathFunctions.Tables(0).Rows
                    If oRow.Item("Active") = True And oRow.Item("ActiveFieldChanged") = True Then

                        ' Comparing with vbNullString is also True for an empty string, so a field
                        ' with an empty alias takes this branch.
                        If fieldDescriptor.Alias = vbNullString Then

                            ' Example: with DisplayName Price, the formula ORDER.PRICE * 2
                            ' contains .PRICE, so the field is an input and gets 1.
                            If oRow.Item("Formula").ToUpper.indexof("." & fieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then bIsResultField = 1
                            If oRow.Item("Formula").ToUpper.indexof("." & fieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then bIsResultField = 1

                            ' Example: with DisplayName Total, SETVALUE("TOTAL", X) marks the
                            ' field as a result and gives 0, even if an earlier test gave 1.
                            If oRow.Item("Formula").ToUpper.indexof("SETVALUE(""" & fieldDescriptor.DisplayName.ToUpper.Trim & """") <> -1 Then bIsResultField = 0

                            If oRow.Item("resultfield").toupper.indexof(fieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then bIsResultField = 0
                            If oRow.Item("ResultField").ToUpper.indexof(fieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then bIsResultField = 0
                        Else
                            If oRow.Item("Formula").ToUpper.indexof("." & fieldDescriptor.Alias.ToUpper.Trim) <> -1 Then bIsResultField = 1
                            If oRow.Item("Formula").ToUpper.indexof("[" & fieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then bIsResultField = 1

                            If oRow.Item("Formula").ToUpper.indexof("." & fieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then bIsResultField = 1
                            If oRow.Item("Formula").ToUpper.indexof("." & fieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then bIsResultField = 1

                            If oRow.Item("Formula").ToUpper.indexof("SETVALUE(""" & fieldDescriptor.DisplayName.ToUpper.Trim & """") <> -1 Then bIsResultField = 0


                            ' This test needs only the quoted name and some SETVALUE( somewhere in
                            ' the same formula, not necessarily next to each other.
                            If (oRow.Item("Formula").ToUpper.indexof("""" & fieldDescriptor.DisplayName.ToUpper.Trim & """") <> -1 And oRow.Item("Formula").ToUpper.indexof("SETVALUE(") <> -1) Then bIsResultField = 0

                            If oRow.Item("ResultField").ToUpper.indexof(fieldDescriptor.Alias.ToUpper.Trim) <> -1 Then bIsResultField = 0

                            If oRow.Item("ResultField").ToUpper.indexof(fieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then bIsResultField = 0
                            If oRow.Item("ResultField").ToUpper.indexof(fieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then bIsResultField = 0

                        End If
                    Else
                        ' Inactive rows count only while nothing has matched yet: -9 for a formula
                        ' mention, -8 for a result-field mention. Neither code has a case in
                        ' BindControl.
                        If bIsResultField = -1 Then
                            If oRow.Item("Formula").ToUpper.indexof("." & fieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then bIsResultField = -9
                            If oRow.Item("ResultField").ToUpper.indexof(fieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then bIsResultField = -8
                        End If
                    End If
                Next

                Return bIsResultField
            Else
                Return -1
            End If
        Catch ex As Exception
        End Try
        Return -1
    End Function

#End Region

#Region " Entity Binding Source Events "

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError

        Dim sTmp As String = "D"

    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim sTmp As String = "D"
    End Sub

    ''' <summary>
    ''' Fires whenever the binding source moves to another record, for example on MoveNext or on a
    ''' new Position in ShowEntity. Subscribers receive the new record as the sender.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged
        Try
            Dim oImpactEventArgs As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
            RaiseEvent CurrentSubItemChanged(Me.EntityBindingSource.Current, oImpactEventArgs)
        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try

    End Sub

#End Region

#Region " Control Events "


    ''' <summary>
    ''' Attached by BindControl to each bound control. The sender passed on is the control, and the
    ''' arguments carry the current record.
    ''' </summary>
    Public Sub cControl_Validating(sender As Object, e As System.EventArgs)
        Dim oImpactEventArgs As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, oImpactEventArgs)
    End Sub
    Public Sub cControl_Validated(sender As Object, e As System.EventArgs)
        Dim oImpactEventArgs As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidated(sender, oImpactEventArgs)
    End Sub
#End Region

#Region "Save"

    ''' <summary>
    ''' Public entry point; the Boolean argument is ignored.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return Me.SaveChanges()
    End Function

    ''' <summary>
    ''' Steps in order: a current record must exist, and it must be linked to at least one contact,
    ''' company, group or opportunity. Validate must then succeed, pushing control values into the
    ''' record. BeforeSave subscribers may veto through Cancel, which marks the record dirty and
    ''' returns False. Update runs unless DialogResult is Cancel or there are no entity preferences,
    ''' then Save is raised and the dirty flag cleared.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Try
            If Me.EntityBindingSource.Current Is Nothing Then
                MessageBox.Show("Error saving record. The EntityBindingSource current record was not found.", "Impact", MessageBoxButtons.OK)
                Return True
            End If

            ' The four getters are called late-bound on the record. And evaluates all four calls
            ' before the test.
            If EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And _
            EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And _
            EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And _
            EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then


                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If


            If Me.Validate() Then

                Dim oImpactEventArgs As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, GridEXEntity:=Nothing, PreferencesGridEx:=Nothing)
                RaiseEvent CustomSubEntityBeforeSave(Me.EntityBindingSource.Current, oImpactEventArgs)

                If Not oImpactEventArgs.Cancel Then

                    ' When DialogResult is Cancel, the record is not written, yet the Save event
                    ' is still raised and the dirty flag is cleared.
                    If Not Me.Preferences_Entity Is Nothing And Not Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        EntityBindingSource.Current.Update()
                    End If

                    RaiseEvent CustomSubEntitySave(Me.EntityBindingSource.Current, oImpactEventArgs)

                    Me.isDirty(Me.EntityBindingSource.Current) = False


                    Return True
                Else
                    Me.isDirty(Me.EntityBindingSource.Current) = True
                    Return False
                End If
            Else

                ' Collects error-provider messages from the top-level controls only, one per line,
                ' and shows them before the general failure message. Errors on nested controls are
                ' not listed.
                Dim s As String = ""
                Dim ctrl As Control
                For Each ctrl In Me.Controls
                    If Len(errorProvider1.GetError(ctrl)) > 0 Then s = s & errorProvider1.GetError(ctrl) & vbCr & vbLf
                Next
                If Len(s) = 0 Then
                Else
                    MessageBox.Show(s, "List Of Errors")
                End If

                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex4 As System.OutOfMemoryException
            System.Windows.Forms.MessageBox.Show(ex4.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex3 As Exception

            ' The inner exception's message, when there is one, is appended after a blank line.
            Dim sError As String = ex3.Message

            If Not ex3.InnerException Is Nothing Then
                sError = sError & vbCr & vbCr & ex3.InnerException.Message
            End If
            MessageBox.Show(sError, "Error saving record.", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            LogError.Write(ex3, Name & ".SaveChanges")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the error text on every control whose binding member equals the given name. For
    ''' example, Total puts the icon on each control bound to Total, and an empty message removes
    ''' it. The name comparison is case-sensitive.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            Dim oBinding As Binding
            For Each oBinding In pBindingBase.Bindings
                If oBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(oBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes every bound control re-read its value from the current record.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub

#End Region

#Region " Nav Bar "

    ''' <summary>
    ''' Called again after each layout rebuild, because the old nav bar is disposed with the other
    ''' controls. Assigning the WithEvents fields is what connects the button handlers below.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrPanelNavBar = CType(FindNavBar(), usrPanelNavBarV2)
            usrLayoutDropdown = CType(FindusrLayoutDropdown(), usrLayoutDropdownImpact)

            If Not usrPanelNavBar Is Nothing Then usrPanelNavBar.Visible = True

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
    ''' Looks at top-level controls only. An existing usrPanelNavBarV2 is returned as it is.
    ''' Otherwise the first older usrPanelNavBar is hidden, and a new V2 bar docked at the top is
    ''' added and returned. The method returns right after Add, so the loop does not go on over the
    ''' changed collection. Failures are rethrown as ACTCustomException, which NavBarAdd logs.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try

            Dim ctrl As Control
            'Find desired control
            For Each ctrl In Me.Controls
                If TypeOf ctrl Is usrPanelNavBarV2 Then
                    Return ctrl
                End If
            Next

            For Each ctrl In Me.Controls
                If TypeOf ctrl Is Gallanex.Common.Classes.usrPanelNavBar Then
                    ctrl.Visible = False

                    Dim ctrlNew As Control
                    ctrlNew = New usrPanelNavBarV2
                    ctrlNew.Dock = DockStyle.Top
                    Me.Controls.Add(ctrlNew)

                    Return ctrlNew
                End If
            Next

        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindNavBar: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Top-level search only. Nothing means the window has no layout dropdown, and its handler then
    ''' never fires.
    ''' </summary>
    Private Function FindusrLayoutDropdown() As Control
        Try

            Dim ctrl As Control
            'Find desired control
            For Each ctrl In Me.Controls
                If TypeOf ctrl Is usrLayoutDropdownImpact Then
                    Return ctrl
                End If
            Next

        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindusrLayoutDropdown: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Public Sub OpenImpactDesigner()
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' A successful save is required before the designer opens. The designer is shown modally over
    ''' the host window. After it closes, the settings are backed up, the formula table, descriptor
    ''' and manager are re-read for EntityName, and LayoutChanged rebuilds the controls from the
    ''' same path, so the window shows what the designer stored.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Cursor.Current = Cursors.WaitCursor
            If SaveChanges() Then

                NavBarRemove()

                Dim Designer As Gallanex.UI.Designer.DesignerShell = New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me, HostTableName, EntityName, CType(HostApplication, ActApplication), HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

                Cursor.Current = Cursors.WaitCursor

                Try
                    Designer.ShowDialog(Me.HostApplication)
                    Try
                        Gallanex.Common.Toolkit.Backup.BackupImpactSettings(Me.HostFramework)
                    Catch ex As Exception
                        LogError.Write(ex, "SavePreferences:BackupImpactSettings")
                    End Try
                Catch ex As System.IO.FileLoadException
                    ' For a load failure, two paths are built: the assembly's short name, taken
                    ' from ex.FileName, plus .dll, once in the .NET Framework folder for the
                    ' runtime version and once in the Plugins folder under the application's
                    ' startup path. The file is copied only when the framework copy exists, the
                    ' plugin copy does not, and the user agrees.
                    If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        Dim sMicrosoftFile As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                        Dim sInstallFile As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"

                        If System.IO.File.Exists(sMicrosoftFile) Then
                            If Not System.IO.File.Exists(sInstallFile) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    System.IO.File.Copy(sMicrosoftFile, sInstallFile)
                                    If System.IO.File.Exists(sInstallFile) Then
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

                ' Re-read after the designer closes, so later formula lookups and field-descriptor
                ' lookups use the state the designer stored.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
                EntityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)


                'RecreateControls 
                LayoutChanged(CurrentLayoutFileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' The dropdown and the nav bar receive the entity's layout folder, for example
    ''' workgroup\Gallanex\Toolkit\Invoices for entity Invoices, together with the current layout.
    ''' Open Parent is enabled only when both the ParentEntityID and ParentEntityName fields hold
    ''' values. The designer menu appears only for users who can modify the database.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If Not usrLayoutDropdown Is Nothing Then usrLayoutDropdown.UpdateLayoutsDropDown(Me.EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)
            If Not usrPanelNavBar Is Nothing Then

                usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource, HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName, CurrentLayoutFileName)

                Dim ParentEntityID As String = String.Empty
                Dim ParentEntityNAme As String = String.Empty
                If Not Me.EntityBindingSource Is Nothing Then
                    If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager) Is Nothing Then
                        If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                            ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
                        End If
                        If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                            ParentEntityNAme = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current), String)
                        End If
                    End If

                    If ParentEntityID = String.Empty Or ParentEntityNAme = String.Empty Then
                        usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Else
                        usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    End If
                End If

                If ACTData.CanUserModifyDatabase(Me.HostFramework) Then
                    usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                    usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Else
                    usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                    usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If

            End If


        Catch ex As Exception
            LogError.Write(ex, "UpdateNavBar")
        End Try
    End Sub

    ''' <summary>
    ''' DialogResult is set to OK only after the save succeeds, so the Closing handler takes its OK
    ''' branch and does not save a second time.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick

        Try
            If SaveChanges() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    Private Sub BtnSpellClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSpellClick
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Validating the form pushes any pending edit in the focused control into the record.
            Me.FindForm.Validate()

            For Each cControl As Control In Me.Controls
                If TypeOf cControl Is CustomControls.TextBoxGallanex Then
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BtnSpellClick_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each navigation button moves only after SaveChanges succeeds, so a record that fails
    ''' validation or a BeforeSave veto keeps the user on it. The cursor is reset after the Try
    ''' block, so it also returns to normal after an error.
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
            ' SaveChanges(True) ends up in the same save as the other buttons; the argument has no
            ' effect.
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
    ''' Removing the record from the binding source moves Current to a neighbouring record. When
    ''' none is left, the window closes. Otherwise Update is called on the record now shown.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' The removed record is kept, so CustomSubEntityDelete receives it. When no record
                ' is left, the window closes.
                Dim deletedItem As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(deletedItem)

                Dim oImpactEventArgs As New CustomEntityItemEventArgs(deletedItem, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(deletedItem, oImpactEventArgs)

                If EntityBindingSource.Current Is Nothing Then
                    Me.Close()
                Else
                    EntityBindingSource.Current.Update()

                    UpdateNavBar()
                    Me.NeedToRefreshList = True
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission failures get their own message box; other errors are only logged.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' After validation, controls implementing AttachedToCustomTable refresh, then every formula
    ''' row runs through CalculateMathRow in table order, and the result is saved. The nav bar is
    ''' updated only when the save succeeds.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick

        Try
            Cursor.Current = Cursors.WaitCursor
            If Me.Validate() Then

                RefreshAll()
                Me.CalculateMathFunctions(MathMode.All)

                If SaveChanges() Then UpdateNavBar()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Sets Cancel before Close, so both Closing handlers see it. With ConfirmCancel set to TRUE,
    ''' FormClosing asks a second time.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

#End Region

#Region " Navigation "

    ''' <summary>
    ''' Prints the form's client area to a preview. Orientation comes from QuickPrintLandscape,
    ''' seeded as TRUE on first use. Margins are 30 hundredths of an inch on each side. The nav bar
    ''' and designer toolbar are hidden and the background turned white for the capture. The Finally
    ''' block shows them again and restores the colour even after a failure.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Dim oldColor As Color = Me.BackColor
        Try
            Dim bLandsScape As Boolean = False
            Try
                If Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then Me.PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                bLandsScape = IIf(Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception

            End Try

            Dim defaultmargins As New Drawing.Printing.Margins(30, 30, 30, 30)
            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = defaultmargins

            Me.PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview

            Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bLandsScape

            usrPanelNavBar.Visible = False

            usrPanelNavBar.Visible = False
            If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            Me.BackColor = Color.White

            ' DoEvents lets the hidden bars and the white background repaint before PrintForm
            ' captures the client area.
            Application.DoEvents()
            Me.PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        Finally
            If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
            usrPanelNavBar.Visible = True
            Me.BackColor = oldColor
        End Try
    End Sub

    ''' <summary>
    ''' After validation, the first contact, first company and first group linked to the record are
    ''' handed to the print dialog, each left Nothing when its list is empty or missing. ContactList
    ''' holds a single Contact.
    ''' </summary>
    Private Sub usrBtnPrint_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            If Me.Validate() Then
                Dim SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim SubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim ContactList As Act.Framework.Contacts.Contact = Nothing
                Dim Company As Act.Framework.Companies.Company = Nothing
                Dim Group As Act.Framework.Groups.Group = Nothing

                Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
                Dim oCompaniesList As Act.Framework.Companies.CompanyList = Nothing
                Dim oGroupList As Act.Framework.Groups.GroupList = Nothing

                oContactList = EntityBindingSource.Current.GetContacts(Nothing)
                oCompaniesList = EntityBindingSource.Current.GetCompanies(Nothing)
                oGroupList = EntityBindingSource.Current.GetGroups(Nothing)

                If Not oContactList Is Nothing Then If oContactList.Count > 0 Then ContactList = oContactList.item(0)
                If Not oCompaniesList Is Nothing Then If oCompaniesList.Count > 0 Then Company = oCompaniesList.item(0)
                If Not oGroupList Is Nothing Then If oGroupList.Count > 0 Then Group = oGroupList.item(0)


                Dim frmComposeEmailActivity2 As New Gallanex.Common.DocEngine.frmDialogPrintEntity(CType(Me.HostApplication, ActApplication), _
                                                                                                 Me.HostFramework, _
                                                                                                 Me.EntityViewMode, _
                                                                                                 Me.EntityTabMode, _
                                                                                                 ACTData.ACTTableName.TBL_CUSTOM, _
                                                                                                 String.Empty, _
                                                                                                 Nothing, _
                                                                                                 EntityBindingSource.Current, _
                                                                                                 Me.EntityManager, _
                                                                                                 Me.ParentEntityItem, _
                                                                                                 Me.ParentEntityManager, _
                                                                                                 SubEntityList, _
                                                                                                 SubEntityManager, _
                                                                                                 Nothing, _
                                                                                                 Nothing, _
                                                                                                 ContactList, _
                                                                                                 Company, _
                                                                                                 Group, _
                                                                                                 PreferencesNetwork, _
                                                                                                 Me.Preferences_Entity, _
                                                                                                 0, _
                                                                                                 0, _
                                                                                                 0)

                frmComposeEmailActivity2.ShowDialog()
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Both ParentEntityID and ParentEntityName must hold values. ParentEntityName selects the
    ''' parent's manager, and the ID is parsed as a GUID to look the item up. A value that is not a
    ''' GUID throws FormatException, which is logged. When the parent item is not found, nothing
    ''' opens.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try

            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityNAme As String = String.Empty
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                ParentEntityNAme = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current), String)
            End If

            If ParentEntityID = String.Empty Or ParentEntityNAme = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else 'Open the parent record
                Dim ParentEntityManager1 As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, ParentEntityNAme)
                Dim eItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityID), ParentEntityManager1)
                If Not eItem Is Nothing Then CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, eItem, Nothing, ParentEntityManager1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try


    End Sub


    Private Sub usrBtnDesigner_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    Private Sub usrBtnActivity_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnActivityClick
        Try
            ' Creates an activity of the framework's Call type for the contacts linked to the
            ' current record.
            Dim eActivityType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType("Call")
            Activities.CreateActivity(Me.HostApplication, Me.HostFramework, eActivityType, EntityBindingSource.Current.GetContacts(Nothing))
        Catch ex As Exception
            LogError.Write(ex, "usrBtnActivity_Click")
        End Try
    End Sub

    ''' <summary>
    ''' HostApplication is late-bound here. The note is linked to the record's contacts only when
    ''' the source is a custom-entity list; otherwise a plain note is inserted.
    ''' </summary>
    Private Sub usrBtnNote_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try
            If Me.EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote()
            Else
                If TypeOf Me.EntityBindingSource.DataSource Is Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) Then

                    HostApplication.UINoteManager.InsertNote(EntityBindingSource.Current.GetContacts(Nothing))

                Else
                    HostApplication.UINoteManager.InsertNote()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub

    Private Sub usrBtnHistory_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnHistoryClick
        Try
            ' Requests every system history type, limited to the record's contacts and
            ' opportunities. The dialog is modal over this form.
            Dim HistoryCategory As New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All)

            Dim oHistory As Act.Framework.Histories.History = Nothing

            Dim frmRecordHistory As New Gallanex.Common.Views.frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, Me.PreferencesNetwork, HistoryCategory, Me.EntityBindingSource.Current.GetContacts(Nothing), Me.EntityBindingSource.Current.GetOpportunities(Nothing), oHistory, String.Empty)
            frmRecordHistory.ShowDialog(Me)
        Catch ex As Exception
            LogError.Write(ex, "usrBtnHistory_Click")
        End Try
    End Sub

    Private Sub usrPanelNavBar_LayoutDropDownChanged(LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        ' Both layout dropdowns pass a bare file name. It is resolved under the entity's folder in
        ' the workgroup Gallanex\Toolkit path, and only the bare name is stored in the ListView
        ' slot of the network preferences.
        LayoutChanged(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
        Me.PreferencesNetwork.CurrentDetailsLayoutFileName(EntityName, "ListView") = LayoutFileName
    End Sub
    Private Sub usrLayoutDropdown_LayoutDropDownChanged(LayoutFileName As String) Handles usrLayoutDropdown.LayoutDropDownChanged
        LayoutChanged(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & "\" & LayoutFileName)
        Me.PreferencesNetwork.CurrentDetailsLayoutFileName(EntityName, "ListView") = LayoutFileName
    End Sub
    ''' <summary>
    ''' Runs only when the path exists or the designer produces it. The new path is stored first so
    ''' PopulateControls loads it. The old controls, including the nav bar, are unbound and
    ''' disposed, and the binding flag is reset before the rebuild. ResetLocation runs whether or
    ''' not the layout changed, and with a new path it reads that layout's stored bounds.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                Cursor.Current = Cursors.WaitCursor

                CurrentLayoutFileName = LayoutFileNameAndPath

                Me.UnBindControls()

                ' Disposing a control removes it from the form's Controls, so the loop runs from
                ' the last index down to keep the remaining indices valid.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next

                Me.Controls.Clear()
                BindingsControlsCompleted = False
                Me.PopulateControls()

                Me.NavBarAdd()
                Me.UpdateNavBar()

                Cursor.Current = Cursors.Default
            End If

            Me.ResetLocation()

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Walks the top-level controls; RefreshControl recurses into their children.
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
    ''' <summary>
    ''' Only controls of type AttachedToCustomTable are refreshed. Each call has its own Try, so an
    ''' error in one subtree is logged and its siblings are still refreshed.
    ''' </summary>
    Private Sub RefreshControl(ByVal cControl As Control)
        Try
            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToCustomTable Then CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToCustomTable).RefreshUI()

            If cControl.HasChildren Then
                Dim cControlChild As Control
                For Each cControlChild In cControl.Controls
                    RefreshControl(cControlChild)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_RefreshControl")
        End Try
    End Sub

#End Region

#Region "Math"

    Public Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum

    ''' <summary>
    ''' Loads the formula table if needed, then passes the current record as a CustomEntity, with
    ''' TBL_CUSTOM and this form, to the Math routine for the mode. All runs CalculateMathRow on
    ''' every row of table 0 in order. When the record is not a CustomEntity, for example a contact,
    ''' the cast fails and is logged, and no formula runs.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)


            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, Me.HostFramework, oDSMathFunctions, CType(EntityBindingSource.Current, CustomEntity), Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, Me.HostFramework, oDSMathFunctions, CType(EntityBindingSource.Current, CustomEntity), Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, Me.HostFramework, oDSMathFunctions, CType(EntityBindingSource.Current, CustomEntity), Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.All
                    Dim oRow As DataRow
                    For Each oRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, Me.HostFramework, oRow, CType(EntityBindingSource.Current, CustomEntity), Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                    Next
            End Select

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' For missing-assembly or missing-file errors, an error dialog appears, and OK sets
            ' MathFormula.Language to C# in the entity preferences.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim oFormVB As New Gallanex.Common.Utilities.frmErrorVB(ex, "RunMath_Contact")
                If oFormVB.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validated handler added by BindControl, which loads the formula table through
    ''' FieldCalculationType before attaching it. It exits when the sender has no ACTField property
    ''' or its value is Nothing. The descriptor found by alias, which may be Nothing, is passed
    ''' along so the recalculation knows which field changed.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sACTField As String = String.Empty

            If TypeDescriptor.GetProperties(sender).Item("ACTField") Is Nothing Then Exit Sub
            sACTField = CType(TypeDescriptor.GetProperties(sender).Item("ACTField").GetValue(sender), String)
            If sACTField Is Nothing Then Exit Sub

            Dim fieldDescriptor As Object = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, Me.EntityManager)

            Math.CalculateValueChanged(HostApplication, Me.HostFramework, oDSMathFunctions, CType(EntityBindingSource.Current, CustomEntity), Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, fieldDescriptor, ACTData.ACTTableName.TBL_CUSTOM, Me)
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim oFormVB As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If oFormVB.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

#End Region


End Class
