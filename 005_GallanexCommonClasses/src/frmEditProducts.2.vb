' Edits opportunity product line items on a form whose layout is loaded from a file. The
' constructor stores the host application, framework, product sub-entity manager, binding source,
' parent item and preferences, then builds the product list control and applies the layout.
' CurrentLayoutFileExists resolves the layout file, seeding its folder from template files and
' opening the designer when needed; the constructor, SetCurrentLayoutFileName and PopulateControls
' all rely on it. ShowEntity raises the open event, runs form-open math functions and shows the
' form owned by the host window. The binding source's CurrentChanged event pushes the current
' record's values into the controls.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports System.IO
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views

''' <summary>
''' Edit Products 
''' </summary>
Partial Public Class frmEditProducts
    Inherits CustomControls.FormDataEntryGallanex

#Region " Delegates & Events "
#End Region
#Region " Variables Declaration "
    ''' <summary>
    ''' Fallback name returned by EntityName and EntityDisplayName when no entity manager is set.
    ''' </summary>
    Dim _EntityName As String = String.Empty

    Dim janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip()
#Region "Variables for Entity Tab Item"
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses at the end of the class attach to whichever
    ''' BindingSource is assigned through EntityBindingSource.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    ''' <summary>
    ''' Defaults to Design view and List tab mode until the constructor overwrites both with its
    ''' arguments.
    ''' </summary>
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.Design
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.List
    Dim _ACTTable As String = String.Empty
    Dim _NeedToRefreshList As Boolean = False
    Dim _isDirty As Boolean = False
    Friend _isNew As Boolean = False
    ''' <summary>
    ''' Starts as True; this class only reads and writes it through RememberLastPosition.
    ''' </summary>
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Assigned only after CurrentLayoutFileExists returns True, so a name that could not be found
    ''' or created leaves the earlier value in place.
    ''' </summary>
    Dim CurrentLayoutFileName As String = String.Empty
#End Region
#End Region
#Region " Properties "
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
    ''' Shared, so every instance of the form reads and writes the same Activity.
    ''' </summary>
    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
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

    Public Function GetEntityName() As String
        ' Built from the product manager's entity name in proper case, unlike EntityName, which
        ' returns the raw name.
        Return Gallanex.Common.Utilities.Strings.ProperCase(EntityManagerOpportunityProduct.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of OpportunityProduct)
        Return _EntityManagerOpportunityProduct
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    Public Function GetEntityItem() As OpportunityProduct
        ' Casts the binding source's current row, so a row that is not an OpportunityProduct
        ' raises InvalidCastException here.
        Return CType(EntityBindingSource.Current, OpportunityProduct)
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

    Public Function GetHostFramework() As ActFramework
        Return HostFramework
    End Function

    Public Function GetHostApplication() As Act.UI.ActApplication
        ' Casts the untyped HostApplication, so it only succeeds when the host object really is an
        ' Act.UI.ActApplication.
        Return CType(HostApplication, Act.UI.ActApplication)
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
    ''' The argument selects nothing: both get and set use the single _isDirty flag.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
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

    Public Property EntityName() As String
        Get
            ' The product manager's entity name takes priority; table-based names are used only
            ' when no manager has been set.
            If EntityManagerOpportunityProduct IsNot Nothing Then
                Return EntityManagerOpportunityProduct.ManagedEntity.Name
            Else
                ' Maps the host table to a fixed upper-case name; for example TBL_COMPANY gives
                ' "COMPANY", and any other table falls back to _EntityName.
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
            End If
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If EntityManagerOpportunityProduct IsNot Nothing Then
                ' Unlike EntityName, this does not map the host table, so with no manager it
                ' always returns _EntityName.
                Return EntityManagerOpportunityProduct.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Friend Property EntityManagerOpportunityProduct() As Act.Framework.CustomEntities.CustomSubEntityManager(Of OpportunityProduct)
        Get
            Return _EntityManagerOpportunityProduct
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of OpportunityProduct))
            _EntityManagerOpportunityProduct = value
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
#End Region
#Region " Layout File "
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        ' A name that does not resolve to an existing or newly created file is ignored and the
        ' current layout name is kept.
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then Me.CurrentLayoutFileName = CurrentLayoutFileName
    End Sub

    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            ' An existing layout file is accepted at once, without copying templates or opening
            ' the designer.
            If File.Exists(CurrentLayoutFileName) Then
                Return True
            End If
            Dim TemplateFile As String = String.Empty
            ' Looks up a Cost field by alias first and then by display name. Its presence decides
            ' which set of layout templates is copied into the layout file's folder.
            Dim CostField As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias("Cost", EntityManagerOpportunityProduct)
            If CostField Is Nothing Then CostField = Products.GetFieldDescriptorByDisplayName("Cost", EntityManagerOpportunityProduct)
            If CostField IsNot Nothing Then
                ' With a Cost field, the plain templates are copied. Each copy happens only when
                ' the target is missing and the template exists, so files already in the folder
                ' are never overwritten. The math functions template is saved under the shorter
                ' name MathFunctions.xml.
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products.dly"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products.dly") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\Products.dly")
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLine.dly"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products Memo.dly"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctions.xml"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
            Else
                ' Without a Cost field, the "Int" templates are copied under the same target names
                ' as the plain set, so later code finds Products.dly, Products MultiLine.dly,
                ' Products Memo.dly and MathFunctions.xml either way.
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\ProductsInt.dly"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products.dly") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\Products.dly")
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLineInt.dly"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MemoInt.dly"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
                TemplateFile = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctionsInt.xml"
                If Not File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml") And File.Exists(TemplateFile) Then File.Copy(TemplateFile, Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
            End If
            If Not File.Exists(CurrentLayoutFileName) Then
                ' Only when the requested file is still absent is a designer shell built for it,
                ' passing the form, entity name, host application, framework and the entity's
                ' descriptor. The instance is not kept.
                Dim LayoutDesigner As New DesignerShell(CurrentLayoutFileName, Me.FindForm(), EntityName, CType(HostApplication, Act.UI.ActApplication), HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If
            ' Existence is checked again after the designer step, so the method returns True only
            ' if the file is now on disk.
            If File.Exists(CurrentLayoutFileName) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Any exception is logged and the method returns False, so callers treat the layout as
            ' missing rather than failing.
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function
#End Region
#Region " Constructors "
#Region "New"
    ''' <summary>
    ''' Standard initialize
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(
                ByVal HostApplication As Object,
                ByVal HostFramework As Act.Framework.ActFramework,
                ByVal HostTableName As ACTData.ACTTableName,
                ByVal EntityViewMode As GallanexEnumorators.EntityViewMode,
                ByVal EntityTabMode As GallanexEnumorators.EntityTabMode,
                ByVal cEntityManager As CustomSubEntityManager(Of OpportunityProduct),
                ByVal cBindingSource As BindingSource,
                ByVal OpportunityProduct As OpportunityProduct,
                ByVal Opportunity As Act.Framework.Opportunities.Opportunity,
                ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                ByVal cParentEntityItem As CustomSubEntityGallanex,
                ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX,
                ByVal Preferences_Entity As Preferences_View,
                ByVal Preferences As Preferences_Impact,
                ByVal CurrentLayoutFileName As String)
        InitializeComponent()
        ' The order matters: HostFramework and the entity manager must be set before the
        ' descriptor lookup and the CurrentLayoutFileExists call, because both read them. A
        ' Nothing manager raises on the descriptor line, and the Catch rethrows it, so
        ' construction fails.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            EntityBindingSource = cBindingSource
            EntityManagerOpportunityProduct = cEntityManager
            Me.Opportunity = Opportunity
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityManagerOpportunityProduct.ManagedEntity.Name)
            EntityGridEx = cEntityGridEx
            ParentEntityManager = cParentEntityManager
            ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            ' Called after the manager, framework and host table are set, because it may copy
            ' templates by checking the Cost field and may open the designer with EntityName.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then Me.CurrentLayoutFileName = CurrentLayoutFileName
            If Not EntityBindingSource Is Nothing Then
                ' Binds the error provider to the same data source and member as the entity
                ' binding source, so validation errors show beside the bound controls.
                Me.errorProvider1.DataSource = EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If
            ' Needed for variable declarations
            Dim Local_UserProfileFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\" & "\Gallanex Impact V11\Gallanex.UI.Toolkit\"
            ' The workgroup path is the base for the shared preference folder fallback and for any
            ' preference objects created below.
            Dim SharedWorkgroupLocation As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            ' When the caller passes no preference objects, defaults are built from the user's
            ' Documents folder, the workgroup path and the current database.
            If Me.PreferencesNetwork Is Nothing Then Me.PreferencesNetwork = New Preferences_Impact(Local_UserProfileFolder, SharedWorkgroupLocation, HostFramework.CurrentDatabase)
            ' If the configured shared preference folder does not exist, it is redirected to a
            ' Gallanex\Toolkit folder under the workgroup path.
            If Not IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) Then Me.PreferencesNetwork.PreferenceFolderShared = SharedWorkgroupLocation & "\Gallanex\Toolkit\"
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(Local_UserProfileFolder, SharedWorkgroupLocation, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
        Catch ex As Exception
            Throw
        End Try
        ' Layout is suspended while the controls are created and the nav bar is added and updated,
        ' and resumed only after the border style is set to Sizable.
        Me.SuspendLayout()

        PopulateControls()
        NavBarAdd()
        UpdateNavBar()

        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' The string argument is ignored; this public overload lets outside code rerun the private
    ''' PopulateControls.
    ''' </summary>
    Public Sub PopulateControls(ss As String)
        PopulateControls()
    End Sub
    Private Sub PopulateControls()
        Try
            ' Get a object instance of the control if it already exists. This control is unique to the parent control.
            Dim UsrProductListOpportunityDetailsCtrl As Control = ACTAPPFunctions.FindControl("UsrProductListOpportunityDetails", Me)
            ' The product list control is created only when none exists under that name or the
            ' existing one is disposed, so repeated calls do not add duplicates.
            If UsrProductListOpportunityDetailsCtrl Is Nothing OrElse UsrProductListOpportunityDetailsCtrl.IsDisposed Then
                UsrProductListOpportunityDetails = New usrOpportunityProducts(HostApplication, HostFramework, Preferences_Entity, HostApplicationType.ACTWindows, ApplicationMode.OpportunityItemForm)
                UsrProductListOpportunityDetails.Name = "UsrProductListOpportunityDetails"
                UsrProductListOpportunityDetails.Dock = DockStyle.Fill
                ' The list is refreshed before it is added to the line items panel and brought to
                ' the front, so it fills the panel above any other docked controls.
                UsrProductListOpportunityDetails.RefreshProductList()
                Me.pnlLineItems.Controls.Add(UsrProductListOpportunityDetails)
                UsrProductListOpportunityDetails.BringToFront()
            End If

            ' Checked again here, so template seeding or the designer can still supply a layout
            ' file that was missing when the form was built.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                ' The FormLayoutSync instance is discarded right away, so any effect on the form
                ' comes from its construction with this form and the layout file.
                Dim x As New FormLayoutSync(Me, CurrentLayoutFileName, True)
                x = Nothing
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                Me.AutoScroll = True
                Me.ControlBox = True
                ' Bindings and nav bar state are set only when a binding source was supplied;
                ' without one the layout is shown unbound.
                If Not EntityBindingSource Is Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If
            Else
                ' An empty name and a missing file get separate warnings; in both cases the form
                ' keeps going without a custom layout.
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." &
                                Chr(13) & Chr(13) & "Could not load the custom layout.",
                                "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & CurrentLayoutFileName &
                                Chr(13) & Chr(13) & "Could not load the custom layout.",
                                "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            ' The caption is the file name after the last backslash; for example
            ' "C:\Layouts\Products.dly" gives "Products.dly". With no backslash, LastIndexOf
            ' returns -1, the start index is 0 and the whole string is used.
            Me.Text = CurrentLayoutFileName.Substring(CurrentLayoutFileName.LastIndexOf("\") + 1)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub
#End Region
#End Region
#Region " Show Entity "
#Region "Show"

    ''' <summary>
    ''' Standard showing form
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ShowEntity() As Object
        ' Screen has run On Open Script THIS MUST BE AT THE TOP OF THE LIST
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
        ' Runs after the open event and before the form is shown, so the form-open calculations
        ' see the state the event handlers leave behind.
        CalculateMathFunctions(MathMode.FormOpen)
        ' Standard post processing.
        Try

            If Not HostApplication Is Nothing Then
                ' When a host application is present, the form is shown owned by it, which means
                ' the host must be castable to Form.
                Me.Show(CType(HostApplication, Form))
            Else
                MyBase.Show()
            End If
        Catch mye As FormatException
            ' A FormatException while showing lets the user choose to load without data. On Yes,
            ' the bindings on the form's direct child controls are cleared, so nested controls
            ' keep theirs, and the form is shown again. On No, the method falls through to the
            ' final return.
            If MessageBox.Show(mye.Message & Chr(13) & Chr(13) & "You can make changes in the designer to correct this issue." & Chr(13) & Chr(13) & "Load the form without data?", _
            "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each myControl As Control In Me.Controls
                    myControl.DataBindings.Clear()
                Next
                Try
                    MyBase.Show()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntity:System.FormatException")
                End Try

                Return Windows.Forms.DialogResult.Cancel
            End If

        Catch mye As OutOfMemoryException
            MessageBox.Show(mye.Message &
                            Chr(13) &
                            Chr(13) &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            ' Every path, including a normal show, returns DialogResult.Cancel boxed as Object, so
            ' callers cannot tell the outcomes apart from the return value.
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function
#End Region
#End Region
    'Create Controls on parent form
    ''' <summary>
    ''' In some cases controls are created on the parent so ensure they exist. Needed in the event no controls are listed under the parent form.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnControlAdded(e As System.Windows.Forms.ControlEventArgs)
        ' Recurses depth-first, so each nested control goes through the base handler before the
        ' control that contains it. Handlers of ControlAdded therefore see controls created on
        ' child containers too.
        If e.Control.HasChildren Then
            For Each child As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(child))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub

    Private Sub EntityBinding_AddingNew() Handles _EntityBindingSource.AddingNew
        Try
            Dim Dummy As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_AddingNew")
        End Try
    End Sub

    Private Sub EntityBinding_CurrentChanged() Handles _EntityBindingSource.CurrentChanged
        Try
            ' When the binding source moves to a different record, SetValues is applied to each
            ' direct child control of the form.
            For Each myControl As Control In Me.Controls
                SetValues(myControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentChanged")
        End Try
    End Sub
    Private Sub EntityBinding_CurrentItemChanged() Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim Dummy As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentItemChanged")
        End Try
    End Sub
    Private Sub EntityBinding_PositionChanged() Handles _EntityBindingSource.PositionChanged
        Try
            Dim Dummy As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_PositionChanged")
        End Try
    End Sub

End Class
