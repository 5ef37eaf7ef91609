' Edits one opportunity product in a form whose controls come from a layout file instead of a
' fixed design. The constructor stores the host application, framework, entity manager, binding
' source and preferences. PopulateControls then makes sure a layout file exists, copying templates
' or invoking the designer when it is missing, builds the controls from it and binds them to the
' binding source's current item. When the current item changes, the control values are refreshed
' through SetValues. ShowEntity runs the open-time math calculations and then shows the form,
' recovering from format errors by offering to show it unbound.
Imports System.ComponentModel
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.Utilities.Strings
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views
Partial Public Class frmEditProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region " Math Variables "
#Region "Quantity Price Cost Adjusted Price Discount Total Back End Sales Tax"
    ''' <summary>
    ''' Each math control starts as Nothing until assigned, so reading one before then raises
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents ctrQuantity As ACT.UI.Controls.TextBoxFormat = Nothing
    Friend WithEvents ctrPrice As ACT.UI.Controls.TextBoxFormat = Nothing
    Friend WithEvents ctrCost As ACT.UI.Controls.TextBoxFormat = Nothing
    Friend WithEvents ctrAdjusted_Price As ACT.UI.Controls.TextBoxFormat = Nothing
    Friend WithEvents ctrDiscount As ACT.UI.Controls.TextBoxFormat = Nothing
    Friend WithEvents ctrTotal As ACT.UI.Controls.TextBoxFormat = Nothing
#End Region
    Friend WithEvents janusSuperTip1 As Janus.Windows.Common.JanusSuperTip = New Janus.Windows.Common.JanusSuperTip
#End Region

    Private WithEvents usrPanelNavBar As usrPanelNavBarV2 'Rev 1.1

    Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact

    ''' <summary>
    ''' Declared WithEvents so the handlers in the Binding Source Events region attach through their
    ''' Handles clauses; assigning a new instance through EntityBindingSource moves those handlers
    ''' to the new source.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource

    ''' <summary>
    ''' Fallback name, returned by EntityName only when no entity manager is set and the host table
    ''' is none of the four listed, and by EntityDisplayName whenever no manager is set.
    ''' </summary>
    Private _EntityName As String = String.Empty
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private _isDirty As Boolean = False
    Private _isNew As Boolean = False
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Assigned only after a path passes CurrentLayoutFileExists; PopulateControls reads it to
    ''' build the form and to set the caption.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty

    Public Property EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.EditMode

    Friend Property EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.NewItem

    ''' <summary>
    ''' Shared, so every instance of the form reads and writes the same activity; setting it from
    ''' one form changes what all the others see.
    ''' </summary>
    Public Shared Property Activity As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property

    Public Property RememberLastPosition As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(value As Boolean)
            _RememberLastPosition = value
        End Set
    End Property

#Region "Form Public Methods"

    ''' <summary>
    ''' Unlike EntityName this has no fallback, so it throws NullReferenceException when
    ''' EntityManagerOpportunityProduct is Nothing.
    ''' </summary>
    Public Function GetEntityName() As String
        Return ProperCase(EntityManagerOpportunityProduct.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)
        Return _EntityManagerOpportunityProduct
    End Function

    Public Function GetEntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Return Me._EntityDescriptor
    End Function

    ''' <summary>
    ''' BindingSource.Current is Nothing when the list is empty. The Object is converted to
    ''' OpportunityProduct at run time, so a current item of another type fails there.
    ''' </summary>
    Public Function GetEntityItem() As Act.Framework.Opportunities.OpportunityProduct
        Return EntityBindingSource.Current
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

    Public Function GetHostFramework() As Act.Framework.ActFramework
        Return HostFramework
    End Function

    Function GetHostApplication() As Act.UI.ActApplication
        Return HostApplication
    End Function

    ''' <summary>
    ''' Typed Object. GetHostApplication converts it to ActApplication on read, and ShowEntity
    ''' passes it as the owner window.
    ''' </summary>
    Public Property HostApplication As Object
        Get
            Return _HostApplication
        End Get

        Set(ByVal value As Object)
            _HostApplication = value
        End Set
    End Property

    Public Property HostFramework As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get

        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function


#End Region

#Region "Form Level Properties"

    ''' <summary>
    ''' Flag is set to false. This is used for both Entities and regular EntityManagers.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get

        Set(ByVal value As Boolean)
            _isDirty = value
        End Set
    End Property

    Private Property NeedToRefreshList As Boolean
        Get
            Return _NeedToRefreshList
        End Get

        Set(ByVal value As Boolean)
            _NeedToRefreshList = value
        End Set
    End Property

    ''' <summary>
    ''' Form contains a reference to one and only one of the two 
    ''' </summary>
    Private Property EntityGridEx As Janus.Windows.GridEX.GridEX
        Get
            Return _EntityGridEx
        End Get

        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = value
        End Set
    End Property

    ''' <summary>
    ''' Prefers the managed entity's name. Without a manager, the host table picks a fixed
    ''' upper-case name, and any other table falls back to the stored value. Example: with the
    ''' manager Nothing and HostTableName TBL_COMPANY, the result is "COMPANY" no matter what was
    ''' assigned. With a manager set, the setter's value is never returned.
    ''' </summary>
    Public Property EntityName As String
        Get
            If Not EntityManagerOpportunityProduct Is Nothing Then
                Return EntityManagerOpportunityProduct.ManagedEntity.Name
            Else
                Select Case Me.HostTableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        Return "CONTACT"
                    Case ACTData.ACTTableName.TBL_COMPANY
                        Return "COMPANY"
                    Case ACTData.ACTTableName.TBL_GROUP
                        Return "GROUP"
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        Return "OPPORTUNITY" 'And what goes for opportunities does through for all other activities as well.
                    Case Else
                        Return _EntityName
                End Select
            End If

        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    ''' <summary>
    ''' Friendly name of the Entity. Ex: OpportunityProduct generates 'Product'
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName As String
        Get
            If Not EntityManagerOpportunityProduct Is Nothing Then
                Return EntityManagerOpportunityProduct.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every form holds a reference to a single descriptor.
    ''' </summary>
    Private Property EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get

        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    'Rev 0.2: Generate Enumerable Collections for sub entities.
    Friend Property EntityManagerOpportunityProduct As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)
        Get
            Return _EntityManagerOpportunityProduct
        End Get
        Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct))
            _EntityManagerOpportunityProduct = value
        End Set
    End Property

    Private Property EntityBindingSource As BindingSource
        Get
            Return _EntityBindingSource
        End Get

        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    Private Property ParentEntityItem As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get

        Set(ByVal value As CustomSubEntityGallanex)
            _ParentEntityItem = value
        End Set
    End Property

    Private Property ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get

        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = value
        End Set
    End Property

    Private Property ACTTable As String 'Contacts or Companies or Opportunities
        Get
            Return _ACTTable
        End Get

        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The previous layout path is kept when the new one cannot be found or created, so a bad path
    ''' never replaces a working one.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then Me.CurrentLayoutFileName = CurrentLayoutFileName
    End Sub

    ''' <summary>
    ''' Returns True at once when the file exists. Otherwise it seeds the file's folder with product
    ''' layout templates and a MathFunctions.xml. The template set depends on whether the product
    ''' entity exposes a Cost field, found by alias and then by display name: with Cost the standard
    ''' templates are used, without it the Int variants. A template is copied only when its
    ''' destination is missing and the template exists, so files already in the folder are never
    ''' overwritten. Errors are logged and reported as False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If IO.File.Exists(CurrentLayoutFileName) Then Return True
            'Check to existance of the default product layout. Generate if missing.
            'This should only affect the product from sale layout.
            Dim cTemplate As String = String.Empty
            Dim cFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            ' The lookup reads EntityManagerOpportunityProduct, so the manager must be set before
            ' this method is called.
            cFieldDescriptor = Products.GetFieldDescriptorByAlias("Cost", EntityManagerOpportunityProduct)
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = Products.GetFieldDescriptorByDisplayName("Cost", EntityManagerOpportunityProduct)
            If Not cFieldDescriptor Is Nothing Then 'Can view internals - use supplied template.
                'copy internal product template to default location.
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\Products.dly")
                ' Destination names are fixed and joined to JustPath of the requested path. A
                ' request for any other file name is not satisfied by these copies and falls
                ' through to the designer step below.
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\Products.dly")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\Products.dly"))
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLine.dly")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\Products MultiLine.dly")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\Products MultiLine.dly"))
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\Products Memo.dly")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\Products Memo.dly")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\Products Memo.dly"))
                'The Math Functions for internal users. (a layout is rebuilt in designer mode)
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctions.xml")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\MathFunctions.xml")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\MathFunctions.xml"))
            Else 'Must use the product template for external usage, since it excludes the cost field. 
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\ProductsInt.dly")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\Products.dly")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\Products.dly"))
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLineInt.dly")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\Products MultiLine.dly")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\Products MultiLine.dly"))
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MemoInt.dly")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\Products Memo.dly")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\Products Memo.dly"))
                'The Math Functions for external users. (a layout is rebuilt in designer mode)
                cTemplate = String.Concat(Application.StartupPath, "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctionsInt.xml")
                If Not IO.File.Exists(String.Concat(JustPath(CurrentLayoutFileName), "\MathFunctions.xml")) And IO.File.Exists(cTemplate) Then IO.File.Copy(cTemplate, String.Concat(JustPath(CurrentLayoutFileName), "\MathFunctions.xml"))
            End If
            'Redo check in case we upddated an older version of a layFile.
            If Not IO.File.Exists(CurrentLayoutFileName) Then
                ' The designer instance is not used afterwards. Whether a layout now exists is
                ' decided only by the existence check that follows.
                Dim cDesigner = New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm(), HostTableName, EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If
            If IO.File.Exists(CurrentLayoutFileName) Then Return True
            Return False
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Recurses into the children of an added control before passing the control itself to the base
    ''' handler, so every nested control goes through MyBase.OnControlAdded, depth first. Example:
    ''' adding a panel that holds a text box sends the text box through first, then the panel.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        If e.Control.HasChildren Then
            For Each cControl As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(cControl))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub


#Region "Binding Source Events"

    Private Sub EntityBinding_AddingNew() Handles _EntityBindingSource.AddingNew
        Try
            Dim EntityName As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_AddingNew")
        End Try
    End Sub

    Private Sub EntityBinding_CurrentChanged() Handles _EntityBindingSource.CurrentChanged
        'This is also initiated via GridEx.CurrentCellChanged.
        Try
            ' Only the form's direct children are iterated here.
            For Each c As Control In Me.Controls
                SetValues(c)
            Next
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentChanged")
        End Try
    End Sub

    Private Sub EntityBinding_CurrentItemChanged() Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim EntityName As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentItemChanged")
        End Try
    End Sub

    Private Sub EntityBinding_PositionChanged() Handles _EntityBindingSource.PositionChanged
        Try
            Dim EntityName As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_PositionChanged")
        End Try
    End Sub

#End Region

#Region "Constructor Code"

    ''' <summary>
    ''' Order matters: the entity manager is stored before the descriptor lookup and before
    ''' CurrentLayoutFileExists, because both read it. A Nothing manager raises
    ''' NullReferenceException, which the Catch rethrows, so the form is not constructed.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As ACTData.ACTTableName,
                     ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode,
                     ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                     ByVal cBindingSource As BindingSource,
                     ByVal OpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                     ByVal Opportunity As Act.Framework.Opportunities.Opportunity,
                     ByVal cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                     ByVal cParentEntityItem As CustomSubEntityGallanex,
                     ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX,
                     ByVal Preferences_Entity As Preferences_View,
                     ByVal Preferences As Preferences_Impact,
                     ByVal CurrentLayoutFileName As String)
        InitializeComponent()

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

            ' A path that fails the check leaves CurrentLayoutFileName empty. PopulateControls
            ' then checks the empty name again and, if that also fails, warns that no file name
            ' was passed.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then Me.CurrentLayoutFileName = CurrentLayoutFileName

            ' The error provider uses the same data source and member as the binding source, so
            ' validation errors appear beside the bound controls and keep blinking.
            If (EntityBindingSource IsNot Nothing) Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            'Establish the default file location early in case we need to create the shared junk on a user's first run. 
            Dim cDefaultFileLocationUserJunk As String = String.Concat(GetPreferencePath(), "\", GallanexEnumorators.GallanexSupportFolder, "Gallanex.UI.Toolkit\")
            ' Reads the workgroup path through HostFramework, so the framework must not be Nothing
            ' at this point.
            Dim cDefaultFileLocationShare As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            'Sets default file location. If new gets called from year end and needs to be optimized.
            If (Me.PreferencesNetwork Is Nothing) Then
                Me.PreferencesNetwork = New Preferences_Impact(cDefaultFileLocationUserJunk, cDefaultFileLocationShare, HostFramework.CurrentDatabase)
            End If
            If Not System.IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) Then Me.PreferencesNetwork.PreferenceFolderShared = String.Concat(cDefaultFileLocationShare, "\Gallanex\Toolkit\")
            'Ensure that a Draft preferences file exists. Load and paste into me.PreferncesNetwork
            If (Me.Preferences_Entity Is Nothing) Then
                'This may be the first time this was ever launched. So copy preferences from shared database.
                Me.Preferences_Entity = New Preferences_View(cDefaultFileLocationUserJunk, cDefaultFileLocationShare, HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            End If

        Catch ex As Exception
            ' Rethrows unchanged, so any failure above aborts construction before any layout work
            ' starts.
            Throw
        End Try

        ' Layout is suspended while the controls are built and the nav bar is added and refreshed,
        ' so the form lays out once, at ResumeLayout.
        Me.SuspendLayout()

        PopulateControls()
        NavBarAdd()
        UpdateNavBar()

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

        Me.ResumeLayout()

    End Sub
    ''' <summary>
    ''' The argument is not read; this overload only forwards to the private PopulateControls.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub
    ''' <summary>
    ''' Builds the form from the current layout file and binds it when a binding source exists. Any
    ''' failure is logged, not thrown. Caption example: C:\Layouts\Products.dly gives
    ''' "Products.dly". An empty path gives an empty caption, because LastIndexOf returns -1 and
    ''' Substring(0) keeps the whole string.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            'Objects that are impervious to controls changes.
            Dim oControl As Control = Nothing

            ' The product list is looked up by name so repeated calls reuse it. A new list is
            ' created only when none is found or the found one is disposed, and it is docked to
            ' fill pnlLineItems.
            oControl = ACTAPPFunctions.FindControl("UsrProductListOpportunityDetails", Me)
            If oControl Is Nothing OrElse oControl.IsDisposed Then
                UsrProductListOpportunityDetails = New usrOpportunityProducts(HostApplication, HostFramework, Preferences_Entity, GallanexEnumorators.HostApplicationType.FormLayoutCustom)
                UsrProductListOpportunityDetails.Name = "UsrProductListOpportunityDetails"
                UsrProductListOpportunityDetails.Dock = DockStyle.Fill
                UsrProductListOpportunityDetails.RefreshProductList()
                pnlLineItems.Controls.Add(UsrProductListOpportunityDetails)
                UsrProductListOpportunityDetails.BringToFront()
            End If

            'Build the layout.
            If CurrentLayoutFileExists(Me.CurrentLayoutFileName) Then
                ' Only constructing FormLayoutSync with this form and the layout path is needed
                ' here; the reference is cleared straight after.
                Dim cFormSync As New Gallanex.UI.Designer.FormLayoutSync(Me, Me.CurrentLayoutFileName, True)
                cFormSync = Nothing
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                Me.AutoScroll = True 'Add the scrollbar and adjust panel to resize changes.
                Me.ControlBox = True
                'Prepare for binding Entities.
                If Not EntityBindingSource Is Nothing Then
                    ' Binding happens only with a binding source; without one, the layout is shown
                    ' unbound.
                    SetBinding() ' sets binding for current item.
                    UpdateNavBar()
                End If
            Else
                'Else no layout file was copied or something.
                If Me.CurrentLayoutFileName = String.Empty Then
                    ' An empty name means the constructor's check failed. A non-empty name means a
                    ' path was accepted earlier but cannot be found or recreated now.
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show(String.Concat("frmSubEntityItemEditGallanex: File is missing: ", Me.CurrentLayoutFileName, vbCr & vbCr & "Could not load the custom layout."), "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            'Update the caption.
            Me.Text = Me.CurrentLayoutFileName.Substring(Me.CurrentLayoutFileName.LastIndexOf("\") + 1)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

#End Region
#Region "Form Loading"
    ''' <summary>
    ''' Shows the current form and sets focus to the HostApplication. 
    ''' </summary>
    ''' <returns>If the form was already open, it just gives it focus and justs shows.
    ''' Or returns a DialogResult.</returns>
    ''' <remarks></remarks>
    Public Function ShowEntity()
        ' Listeners are notified first. CalculateMathFunctions then runs in FormOpen mode before
        ' Show, so the form appears with whatever it computes.
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)

        CalculateMathFunctions(MathMode.FormOpen)

        Try
            'Load the controls with data
            If Not HostApplication Is Nothing Then Me.Show(HostApplication) Else MyBase.Show()
        Catch ex As System.FormatException
            'Ask to continue or not.
            If MessageBox.Show(String.Concat(ex.Message, vbCr, vbCr, "You can make changes in the designer to correct this issue.", vbCr, vbCr, "Load the form without data?"), "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                'Unbind each control.
                For Each c As Control In Me.Controls
                    ' Only the form's direct children lose their bindings before the form is shown
                    ' again.
                    c.DataBindings.Clear()
                Next
                Try
                    MyBase.Show()
                Catch exCore2 As Exception
                    LogError.Write(exCore2, "ShowEntity:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            ' An out-of-memory error is only reported; execution continues to the final return
            ' without retrying the show.
            MessageBox.Show(String.Concat(ex.Message, vbCr, vbCr, "Please check all notes and memo fields for too many pictures or lengthy text."), "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch exCore As Exception
            LogError.Write(exCore, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try
        ' Every exit of ShowEntity, including a normal non-modal show, returns
        ' DialogResult.Cancel, so the value does not tell callers whether the form opened.
        Return DialogResult.Cancel
    End Function

#End Region

End Class
