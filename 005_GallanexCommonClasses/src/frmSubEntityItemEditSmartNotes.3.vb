' Runs a sticky-note style editor window for one custom sub-entity record that belongs to a parent
' record. The constructor stores the host framework, entity manager, binding source, parent item,
' grid and preferences in private properties, and fills in default preferences when the caller
' passes Nothing. It then makes sure a .dly layout file exists in the shared preference folder,
' applies that layout and binds the data. Once the smart-note features are loaded, it raises
' FormOpen. After that, activation events toggle isActive, and deactivation saves the current row.
' The gradient helpers find their target control by name on every call and paint the menu-bar
' panels to match.
Imports System.ComponentModel

Imports Act.Framework.CustomEntities
Imports DevExpress.XtraRichEdit
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Languages
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators


Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form
#Region " RESIZE CONTROLS "

#End Region

#Region " New Add Note Button "

#End Region

#Region " Entity Specific Location "

    ''' <summary>
    ''' WithEvents lets this form handle events of whatever binding source the constructor assigns.
    ''' GetEntityItem and the isDirty event both read its Current row.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    ''' <summary>
    ''' Stays Unknow until the constructor copies in the caller's mode.
    ''' </summary>
    Private _EntityViewMode As EntityViewMode = EntityViewMode.Unknow    'Edit, Read Only, New, Unknow
    ''' <summary>
    ''' The constructor overwrites this default with the caller's value through the EntityTabMode
    ''' property.
    ''' </summary>
    Friend _EntityTabMode As EntityTabMode = EntityTabMode.Entity

    Public Property EntityViewMode() As EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    ''' <summary>
    ''' Set True on Activated and False on Deactivate. pnlMenuBar_MouseLeave reads it so that an
    ''' active form keeps its buttons visible.
    ''' </summary>
    Private Property isActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)
            _RememberLastPosition = value
        End Set
    End Property

#End Region

#Region " PROPERTIES/GETTERS "

    ''' <summary>
    ''' These public getters return the stored fields as they are, so callers work with the same
    ''' manager, binding source and grid objects the form holds.
    ''' </summary>
    Public Function GetEntityName() As String
        Return _EntityName
    End Function

    Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' On an empty list Current is Nothing, so the result is Nothing. A current row of any other
    ''' type makes the DirectCast throw.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function

    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

#End Region

#Region " Framework "

    ''' <summary>
    ''' Typed as Object to callers, but the setter DirectCasts to Act.UI.ActApplication, so
    ''' assigning any other type throws InvalidCastException.
    ''' </summary>
    Friend Property HostApplication() As Object ' Act.UI.ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = DirectCast(value, Act.UI.ActApplication)
        End Set
    End Property

    Friend Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property
#End Region

#Region " DIRTY PANEL OP "

    Private _isDocked As Boolean = False
    ''' <summary>
    ''' The getter ignores cObject; the setter passes it on as the sender of CustomSubEntityIsDirty.
    ''' The event fires only on True, while the nav bar mirrors both True and False.
    ''' </summary>
    Private Property isDirty(cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            _isDirty = value

            If value = True Then
                ' The event args carry the binding source's current row, the parent item, the
                ' entity name and the manager. With no binding source this line throws.
                Dim eArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, eArgs)
            End If

            usrPanelNavBar.isDirty = value

        End Set
    End Property

    ''' <summary>
    ''' Docking swaps the glyph character shown in pnlMenuBarLeft. It also flips the menu item
    ''' between "Undock All" with Alt+Left and "Dock All" with Alt+Right.
    ''' </summary>
    Public Property isDocked() As Boolean
        Get
            Return _isDocked
        End Get
        Set(ByVal value As Boolean)
            _isDocked = value

            If value Then
                ' BackColorGradient reassigns pnlMenuBarLeft from a name lookup, so it can be
                ' Nothing, hence the check. mnuNote_DockAll gets no such check.
                If Me.pnlMenuBarLeft IsNot Nothing Then
                    Me.pnlMenuBarLeft.Text = Chr(223)
                End If
                mnuNote_DockAll.Text = "Undock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow

            Else
                If Me.pnlMenuBarLeft IsNot Nothing Then
                    Me.pnlMenuBarLeft.Text = Chr(224)
                End If

                mnuNote_DockAll.Text = "Dock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
            End If

        End Set
    End Property

#End Region


#Region " E N T I T Y    L O C A T I O N  "

    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(value As Boolean)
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

    Private Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(value As String)
            _EntityName = value
        End Set
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property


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

    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = value
        End Set
    End Property

    Private Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(value As String)
            _ACTTable = value
        End Set
    End Property


#End Region

#Region "Background screen"

    ''' <summary>
    ''' Only top-level controls are scanned, and the name match ignores case. Every read rescans and
    ''' clears the control's caption. The CType throws if a control with this name is not a
    ''' GroupBoxDotNetGallanex.
    ''' </summary>
    Public ReadOnly Property BackgroundFillControl() As GroupBoxDotNetGallanex
        Get
            For Each oObject As Control In Me.Controls
                If oObject.Name.ToUpper = "BackgroundGradient".ToUpper Then
                    oObject.Text = String.Empty
                    Return CType(oObject, Gallanex.Common.Classes.CustomControls.GroupBoxDotNetGallanex)
                End If
            Next
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Each member is the gradient angle in degrees, written straight to BackColorGradientAngle.
    ''' </summary>
    Public Enum GradientModes
        Horizontal = 0
        Vertical = 90
        VerticalLeft = 270
    End Enum

    ''' <summary>
    ''' Each access rescans Controls and blanks the background control's caption. The getter casts
    ''' whatever angle the control holds, so an angle such as 45 comes back as 45 with no named
    ''' member. With no control, the getter returns VerticalLeft and the setter does nothing.
    ''' </summary>
    Public Property GradientMode() As GradientModes
        Get
            If Not BackgroundFillControl Is Nothing Then
                Return BackgroundFillControl.Style.BackColorGradientAngle
            End If
            Return GradientModes.VerticalLeft
        End Get
        Set(ByVal Value As GradientModes)
            If Not BackgroundFillControl Is Nothing Then
                BackgroundFillControl.Style.BackColorGradientAngle = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Color1 is the gradient start and the editor background. Color2 is the gradient end and the
    ''' colour of the menu-bar panels, top resize handle and close label. Nothing changes when no
    ''' BackgroundGradient control exists.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Color, ByVal Color2 As Color)

        If Not BackgroundFillControl Is Nothing Then

            BackgroundFillControl.Style.BackColor = Color1

            BackgroundFillControl.Style.BackColor2 = Color2

            Dim ctlFind As Control = Nothing
            ctlFind = FindControlByName("pnlMenuBar", Me)
            If ctlFind IsNot Nothing Then
                ctlFind.BackColor = Color2
            End If

            ' This and the panel lookups below overwrite the form's fields. If a control is not
            ' found, its field becomes Nothing, and later users such as isDocked must check for
            ' that.
            ResizeMeButton_Top = FindControlByName("pnlresize_Top", Me)

            If Not ResizeMeButton_Top Is Nothing Then
                ResizeMeButton_Top.BackColor = Color2
            End If

            pnlMenuBarCenter = FindControlByName("pnlMenuBarFill", Me)

            If Not pnlMenuBarCenter Is Nothing Then
                pnlMenuBarCenter.BackColor = Color2
            End If


            pnlMenuBarLeft = FindControlByName("pnlMenuBarLeft", Me)

            If Not pnlMenuBarLeft Is Nothing Then
                pnlMenuBarLeft.BackColor = Color2
            End If


            pnlMenuBarRight = FindControlByName("pnlMenuBarRight", Me)
            If Not pnlMenuBarRight Is Nothing Then
                pnlMenuBarRight.BackColor = Color2
            End If

            ' lblClose is used directly, without a lookup or a Nothing check.
            lblClose.BackColor = Color2

            ' The same name is looked up again for each use; both branches act on the same editor
            ' control.
            If Not FindControlByName("usrRTFEditor", Me) Is Nothing Then
                ' The DirectCast throws if a control named usrRTFEditor is not a
                ' RichTextBoxGallanex.
                DirectCast(FindControlByName("usrRTFEditor", Me), RichTextBoxGallanex).BorderStyle = BorderStyle.None
            End If

            If Not FindControlByName("usrRTFEditor", Me) Is Nothing Then
                FindControlByName("usrRTFEditor", Me).BackColor = Color1
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each integer is a packed ARGB value. For example, &amp;HFFFF0000 (-65536) gives opaque red.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Integer, ByVal Color2 As Integer)
        BackColorGradient(Color.FromArgb(Color1), Color.FromArgb(Color2))
    End Sub

    ''' <summary>
    ''' With no background control, both colour getters return a default Color, which equals
    ''' Color.Empty.
    ''' </summary>
    Public Function BackColor1() As Color
        If Not BackgroundFillControl Is Nothing Then
            Return BackgroundFillControl.Style.BackColor
        End If
        Return New Color()
    End Function

    Public Function BackColor2() As Color
        If Not BackgroundFillControl Is Nothing Then
            Return BackgroundFillControl.Style.BackColor2
        End If
        Return New Color()
    End Function


#End Region

#Region "New"

    ''' <summary>
    ''' InitializeComponent must run first, because the code below uses designer-created members
    ''' such as errorProvider1 and the menu items.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework,
                    ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode,
                    ByVal sEntityName As String, ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                    ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex,
                    ByVal cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                    ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX,
                    ByVal Preferences_Entity As Gallanex.Common.Utilities.Preferences_View,
                    ByVal Preferences As Gallanex.Common.Utilities.Preferences_Impact, ByVal entityIcon As System.Drawing.Icon,
                    ByVal nDelayFade As Integer, ByVal PreferencesSNFA As Gallanex.Common.Utilities.Preferences_SmartNotes)


        InitializeComponent()

        ' UserPaint, AllPaintingInWmPaint and DoubleBuffer together make the form paint off-screen
        ' in WM_PAINT only. With ResizeRedraw off, a resize does not invalidate the whole form.
        ' UpdateStyles applies the changes.
        Me.SetStyle(ControlStyles.UserPaint, True)

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True) 'doubling up
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, False) 'no




        Me.UpdateStyles()

        ' Any failure in this first block is rethrown, so construction fails before any layout
        ' work starts.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework

            EntityBindingSource = cBindingSource
            EntityName = sEntityName
            ' The descriptor is not passed in; it is looked up from the framework by entity name.
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            EntityManager = cEntityManager
            EntityGridEx = cEntityGridEx
            ParentEntityManager = cParentEntityManager
            ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode

            ' The error provider uses the binding source's DataSource and DataMember, so its
            ' errors match the bound rows. It is left unconfigured when no binding source is
            ' given.
            If Not EntityBindingSource Is Nothing Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember

                errorProvider1.ContainerControl = Me  'assume container control is form
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            '******  S E T T I N G S   F O L D E R S *********************
            ' U P D A T E     ALL U I    S E T T I N G S   FI L E S . 
            Dim ProgramFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
            ' The workgroup path of the current database serves both the default preferences and
            ' the fallback shared folder.
            Dim workgroupDatabaseFolderName As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            ' A caller may pass Nothing. The default is then built from the personal-folder
            ' program path, the workgroup path and the current database.
            If PreferencesNetwork Is Nothing Then PreferencesNetwork = New Preferences_Impact(ProgramFolder, workgroupDatabaseFolderName, HostFramework.CurrentDatabase)

            ' A missing shared folder is redirected to Gallanex\Toolkit\ under the workgroup path.
            ' Whether that folder exists is not checked.
            If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = workgroupDatabaseFolderName + "\Gallanex\Toolkit\"
            End If

            ' This default reads PreferencesNetwork.SharedPreferences, so it must come after the
            ' PreferencesNetwork default above.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(ProgramFolder, workgroupDatabaseFolderName, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            NavBarAdd()

            If Not entityIcon Is Nothing Then
                ' A failed icon assignment is ignored, and the form keeps its existing icon.
                Try
                    Me.Icon = entityIcon
                Catch ex As Exception
                End Try
            End If

            UpdateNavBar()


        Catch ex As Exception
            Throw ex
        End Try

        ' Errors in this second block are only logged, so the form can still open without a layout
        ' or bindings.
        Try
            ' The shared folder must end with a backslash. For example, "W\Gallanex\Toolkit\" with
            ' entity "Stickies" gives "W\Gallanex\Toolkit\Stickies\Stickies.dly".
            DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared + EntityName + "\" + EntityName + ".dly"


            'LOAD LAYOUT SETTINGS HERE FROM "STICKIES.DLY" file.
            'if it doesn't exist, then generate it and save it to the database Workgroup folder.
            If Not System.IO.File.Exists(DLYLayoutFileName) Then
                ' The SmartNotes template zip is preferred; Stickies.zip is the fallback.
                Dim fName As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Views\Stickies - requires SmartNotes for ACT!.zip"

                If Not System.IO.File.Exists(fName) Then
                    fName = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\Views\Stickies.zip"
                End If

                If System.IO.File.Exists(fName) Then
                    ' The import always targets the literal "Stickies" table under the Contact
                    ' parent, whatever EntityName is. A False result throws, and the catch below
                    ' logs it.
                    If Not CustomSubEntity.ImportCustomTableSettings(Me.HostFramework, "Stickies", "Stickies", String.Empty, Act.Framework.CustomEntities.ParentEntity.Contact, False, PreferencesNetwork.PreferenceFolderShared, fName, String.Empty, False, True, True, True, True, True, True, True, True, True, True) Then
                        Throw New Exception("Could not install the default Stickies.DLY layout file.")
                    End If
                Else
                    ' With no template, a DesignerShell is created for the layout path and the
                    ' reference is never kept, so any effect comes from its construction.
                    Dim oDesignerShell As New Gallanex.UI.Designer.DesignerShell(DLYLayoutFileName, Me, EntityName, HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName), True, True)
                End If

            End If

            ' The file is checked again because the import or the designer may or may not have
            ' produced it. FormLayoutSync applies the layout to this form when it is constructed,
            ' and its reference is dropped right after.
            If System.IO.File.Exists(DLYLayoutFileName) Then
                Dim MySync As New Gallanex.UI.Designer.FormLayoutSync(Me, DLYLayoutFileName, True)
                MySync = Nothing

                If Not EntityBindingSource Is Nothing Then

                    ' Binding happens only when a layout file exists and a binding source was
                    ' given. If the file is missing, the warning below is shown and nothing is
                    ' bound.
                    SetBinding()
                    UpdateNavBar()

                End If
            Else
                MessageBox.Show("File is missing: " + DLYLayoutFileName + vbCr + vbCr + "Could not load the custom layout.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If


            If Not cEntityManager Is Nothing Then
                ' The title comes from the manager's entity display name, set after the layout is
                ' loaded.
                Me.Text = cEntityManager.ManagedEntity.DisplayName
            End If

        Catch ex As Exception
            ' Any exception from this block is logged under this tag and not rethrown.
            LogError.Write(ex, "frmSubEntityItemEditGallanex:New")
        End Try

        'LOAD UP SMART NOTE TAKING FEATURES HERE!
        SmartNotesNew(nDelayFade, PreferencesSNFA)
        ' SmartNotesNew runs outside both Try blocks, so its exceptions escape the constructor.
        ' FormOpen is raised after everything else has run, even when the layout failed to load.
        RaiseEvent FormOpen(Me, New EventArgs)


    End Sub


#End Region

#Region "Transparent Form Activation"

    ''' <summary>
    ''' Losing focus saves the current row and clears the resizing and dragging flags, so a drag in
    ''' progress does not resume when the form is activated again.
    ''' </summary>
    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        Me.SetButtonVisibleState(False)

        ' SaveChanges runs only when there is a binding source with a current row; an empty list
        ' skips the save.
        If EntityBindingSource IsNot Nothing AndAlso Not EntityBindingSource.Current Is Nothing Then
            SaveChanges()
        End If

        isActive = False
        resizing = False
        dragging = False

    End Sub

    ''' <summary>
    ''' Activation marks the form active, which stops pnlMenuBar_MouseLeave from hiding the buttons.
    ''' </summary>
    Private Sub frmActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.SetButtonVisibleState(True)
        isActive = True
    End Sub

    Private Sub pnlMenuBar_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        SetButtonVisibleState(True)
    End Sub

    ''' <summary>
    ''' The buttons hide on mouse leave only when the form is inactive.
    ''' </summary>
    Private Sub pnlMenuBar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not isActive Then SetButtonVisibleState(False)
    End Sub


    Private Sub SetButtonVisibleState(ByVal VisState As Boolean)
        Try

        Catch ex As Exception
        End Try
    End Sub


#End Region

End Class
