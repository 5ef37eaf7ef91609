' Provides an edit form for one opportunity product record, laid out at runtime from a layout file
' instead of fixed designer controls. The constructor stores the host application, framework,
' entity and parent managers, binding source and preferences. It then resolves the layout file,
' copying template layouts into its folder or building one through the designer shell if needed,
' and points the error provider at the binding source. After that it applies the layout, binds the
' controls and sets up the navigation bar. ShowEntity raises the open event, runs the form-open
' math functions and shows the form. Whenever the binding source moves to another record, its
' CurrentChanged handler passes each top-level control to SetValues.
Imports System.ComponentModel
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.UI
Imports ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.UI
Imports Gallanex.UI.Designer
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits CustomControls.FormDataEntryGallanex

#Region "Global Variables"
    ''' <summary>
    ''' The constructor points this at the binding source's data source and member, with the form as
    ''' container, so binding errors appear next to the controls on this form.
    ''' </summary>
    Private Property errorProvider1 As ErrorProvider

    ''' <summary>
    ''' Fallback name that EntityName and EntityDisplayName return when no entity manager has been
    ''' set.
    ''' </summary>
    Private _EntityName As String = String.Empty

#End Region


#Region "Global Objects"
    Private janusSuperTip1 As JanusSuperTip = New JanusSuperTip

#End Region

    ''' <summary>
    ''' Declared WithEvents so the navigation bar's events can be handled with Handles clauses.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever BindingSource is
    ''' assigned through EntityBindingSource; assigning a new one moves the handlers to it.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource

    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = 3
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = 0
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property
    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

#Region "Entity Manager Objects"
    ''' <summary>
    ''' Shared, so every instance of this form reads and writes one Activity value.
    ''' </summary>
    Public Shared Property Activity() As Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Activity)
            _Activity = value

            If _Activity IsNot Nothing Then
            End If
        End Set

    End Property
    ''' <summary>
    ''' Controls passively whether to remember the position of the last entity that was shown
    ''' </summary>
    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)
            _RememberLastPosition = value

        End Set
    End Property
    ''' <summary>
    ''' Proper-cases the managed entity's name; it throws a NullReferenceException if the entity
    ''' manager has not been set.
    ''' </summary>
    Public Function GetEntityName() As String
        Return Strings.ProperCase(EntityManagerOpportunityProduct.ManagedEntity.Name)
    End Function
    Public Function GetEntityManager() As CustomSubEntityManager(Of OpportunityProduct)
        Return _EntityManagerOpportunityProduct
    End Function
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function
    ''' <summary>
    ''' Casts the binding source's current item; it gives Nothing when there is no current item and
    ''' throws InvalidCastException if the item is not an OpportunityProduct.
    ''' </summary>
    Public Function GetEntityItem() As OpportunityProduct
        Return CType(Me.EntityBindingSource.Current, OpportunityProduct)
    End Function
    Public Function GetEntityBindingSource() As BindingSource
        Return Me.EntityBindingSource
    End Function
    Public Function GetEntityGridEx() As GridEX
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
    ''' HostApplication is stored as Object, so callers get it cast here, while ShowEntity casts the
    ''' same value to Form.
    ''' </summary>
    Public Function GetHostApplication() As Act.UI.ActApplication
        Return CType(Me.HostApplication, ActApplication)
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
    ''' Starts True, so the last position is remembered unless a caller sets RememberLastPosition to
    ''' False.
    ''' </summary>
    Private _RememberLastPosition As Boolean = True

#Region "Binding Section"

    ''' <summary>
    ''' Whatever object is passed, the getter and setter both use the single _isDirty flag.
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
    Private Property EntityGridEx() As GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal value As GridEX)
            _EntityGridEx = value
        End Set
    End Property
    ''' <summary>
    ''' Prefers the managed entity's name. With no manager, it maps the host table to a fixed
    ''' upper-case name. For example, TBL_COMPANY gives "COMPANY", and any other table falls back to
    ''' _EntityName. The designer shell and the default Preferences_View both take their entity name
    ''' from here.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If EntityManagerOpportunityProduct IsNot Nothing Then
                Return EntityManagerOpportunityProduct.ManagedEntity.Name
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
                End Select
                Return _EntityName
            End If
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike EntityName, this has no host-table mapping: without a manager it returns _EntityName
    ''' directly.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If EntityManagerOpportunityProduct IsNot Nothing Then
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
    Friend Property EntityManagerOpportunityProduct() As CustomSubEntityManager(Of OpportunityProduct)
        Get
            Return _EntityManagerOpportunityProduct
        End Get
        Set(ByVal value As CustomSubEntityManager(Of OpportunityProduct))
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
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property
    Private Sub EntityBinding_AddingNew() Handles _EntityBindingSource.AddingNew

        Try
            Dim cValue As String = ""
        Catch ex As Exception

            LogError.Write(ex, "EntityBinding_AddingNew")
        End Try

    End Sub
    ''' <summary>
    ''' Runs whenever the binding source moves to another record, and hands each control directly on
    ''' the form to SetValues. Failures are logged and not rethrown, so navigation carries on even
    ''' if one control fails.
    ''' </summary>
    Private Sub EntityBinding_CurrentChanged() Handles _EntityBindingSource.CurrentChanged
        Try
            For Each cControl As Control In Me.Controls
                SetValues(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentChanged")
        End Try
    End Sub
    Private Sub EntityBinding_CurrentItemChanged() Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim cTest As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentItemChanged")
        End Try
    End Sub
    Private Sub EntityBinding_PositionChanged() Handles _EntityBindingSource.PositionChanged
        Try
            Dim cTest As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_PositionChanged")
        End Try
    End Sub
#End Region

    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Friend, so other code in the assembly can mark the form as editing a new record; GetIsNew
    ''' reports it.
    ''' </summary>
    Friend _isNew As Boolean = False

#End Region


#Region "Supporting Sub Procedures"

    ''' <summary>
    ''' Stays empty until CurrentLayoutFileExists confirms a file. PopulateControls treats empty as
    ''' "no file name passed", and the window title is taken from this value.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty
    ''' <summary>
    ''' Supplies the Current Layout File Name
    ''' </summary>
    ''' <remarks>Safely ignores the assignment if file not present</remarks>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        ' The check can copy template files or run the designer shell as a side effect, and the
        ' field changes only if the file exists afterwards.
        Dim result As Boolean
        result = CurrentLayoutFileExists(CurrentLayoutFileName)
        If result = True Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        ' Returns True at once if the file exists. Otherwise it picks a template set, copies any
        ' missing standard layouts into place, falls back to the designer shell, and then checks
        ' again. Any exception is logged and gives False.
        Try
            'Is Passed CurrentLayoutFile there to load in the first place?
            If File.Exists(CurrentLayoutFileName) = True Then Return True

            Dim cTemplateFileName As String = String.Empty
            ' Looks for a "Cost" field on the managed entity, first by alias and then by display
            ' name. Whether the field exists decides which template set gets copied.
            Dim OpportunityProduct As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias("Cost", EntityManagerOpportunityProduct)

            If OpportunityProduct Is Nothing Then
                OpportunityProduct = Products.GetFieldDescriptorByDisplayName("Cost", EntityManagerOpportunityProduct)
            End If

            ' No Cost field: the four templates whose names end in Int are copied, under the same
            ' destination names as the other set.
            If OpportunityProduct Is Nothing Then
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\ProductsInt.dly"
                ' Each copy happens only when the destination is missing and the template exists,
                ' so a layout already in the folder is never overwritten and a missing template is
                ' skipped silently.
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products.dly") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\Products.dly")
                End If
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLineInt.dly"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
                End If
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MemoInt.dly"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
                End If
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctionsInt.xml"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
                End If

            Else
                ' Cost field present: the templates without the Int suffix are copied to the same
                ' four destination names.
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products.dly"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products.dly") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\Products.dly")
                End If
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLine.dly"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
                End If
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products Memo.dly"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
                End If
                cTemplateFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctions.xml"
                If File.Exists(Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml") = False And File.Exists(cTemplateFileName) = True Then
                    File.Copy(cTemplateFileName, Computer.JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
                End If
            End If

            'Build the layout if the Prior Copy of template fails to validate file presence
            If File.Exists(CurrentLayoutFileName) = False Then
                ' The shell is given the layout name, owning form, entity name, host application,
                ' framework and descriptor. The instance is not kept; only the file left on disk
                ' matters, and the check below decides the result. If the requested name matches
                ' one of the copy destinations, the copy above already produced it and this step
                ' is skipped.
                Dim LayoutDesigner As New DesignerShell(CurrentLayoutFileName, FindForm(), EntityName, CType(HostApplication, ActApplication), HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If
            'Is the current layout file there to load in the first place?
            If File.Exists(CurrentLayoutFileName) = True Then Return True
            Return False
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' When an added control has children, this raises OnControlAdded for each child first, and
    ''' recursively for deeper levels. The base class therefore sees every nested control of a
    ''' loaded layout, children before their container.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        If e.Control.HasChildren Then
            For Each cControl As Control In e.Control.Controls
                Me.OnControlAdded(New System.Windows.Forms.ControlEventArgs(cControl))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub

#End Region

    Public Sub New(ByVal HostApplication As Object, _
                   ByVal HostFramework As ActFramework, _
                   ByVal HostTableName As ACTData.ACTTableName, _
                   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                   ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                   ByVal cEntityManager As CustomSubEntityManager(Of OpportunityProduct), _
                   ByVal cBindingSource As BindingSource, _
                   ByVal OpportunityProduct As OpportunityProduct, _
                   ByVal Opportunity As Opportunity, _
                   ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, _
                   ByVal cEntityGridEx As GridEX, _
                   ByVal Preferences_Entity As Preferences_View, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal CurrentLayoutFileName As String)


        ' Runs before any assignment so designer-created components exist before the layout and
        ' bindings use them.
        Me.InitializeComponent()

        ' The order of these assignments matters: the layout check, EntityName and the preference
        ' defaults below all read the framework, host application and entity manager set here.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            Me.EntityBindingSource = cBindingSource
            Me.EntityManagerOpportunityProduct = cEntityManager
            Me.Opportunity = Opportunity
            ' Needs a non-null cEntityManager; otherwise the NullReferenceException reaches the
            ' Catch, is rethrown and construction fails.
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityManagerOpportunityProduct.ManagedEntity.Name)
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            Dim result As Boolean
            ' Same check as SetCurrentLayoutFileName, done here directly so the file is resolved
            ' before PopulateControls reads the field.
            result = CurrentLayoutFileExists(CurrentLayoutFileName)
            If result = True Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If
            ' Without a binding source the error provider is left unconnected and the form only
            ' shows the layout.
            If Me.EntityBindingSource IsNot Nothing Then
                Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            End If

            ' Local preferences folder under the user's Documents folder, used only when default
            ' preference objects must be created.
            Dim cPreferencesLocal As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"

            ' Workgroup path from the framework's supplemental file manager. It seeds default
            ' preferences and the shared-folder fallback below.
            Dim cPreferencesNetwork As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            If Me.PreferencesNetwork Is Nothing Then
                Me.PreferencesNetwork = New Gallanex.Common.Views.Preferences_Impact(cPreferencesLocal, cPreferencesNetwork, HostFramework.CurrentDatabase)
            End If

            ' Applies even to preferences passed in by the caller. A shared folder that doesn't
            ' exist is replaced with the workgroup path plus Gallanex\Toolkit\.
            If System.IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) = False Then
                Me.PreferencesNetwork.PreferenceFolderShared = cPreferencesNetwork & "\Gallanex\Toolkit\"
            End If

            ' Built only when the caller passed none. It depends on EntityName and on the
            ' SharedPreferences of PreferencesNetwork, which is why it comes after both are
            ' settled.
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(cPreferencesLocal, cPreferencesNetwork, Me.HostFramework.CurrentDatabase, Me.EntityName, Me.PreferencesNetwork.SharedPreferences, String.Empty)
            End If
        Catch ex As Exception

            ' Rethrown with its stack kept, so the caller sees the failure and the layout
            ' population below never runs.
            Throw
        End Try

        ' Layout is suspended while controls are created, then NavBarAdd and UpdateNavBar run in
        ' that order. The border is set to Sizable again before layout resumes.
        Me.SuspendLayout()
        PopulateControls()
        NavBarAdd()
        UpdateNavBar()
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Public entry that lets outside code run the private PopulateControls again.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub
    Private Sub PopulateControls()
        Try

            ' Checks the file again, even after the constructor's check, so a file removed since
            ' then is caught and the templates or designer get another chance.
            If CurrentLayoutFileName <> String.Empty AndAlso CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Dim oSync As FormLayoutSync
                ' The sync object is dropped as soon as it is constructed, so whatever it does to
                ' the form happens during construction.
                oSync = New FormLayoutSync(Me, CurrentLayoutFileName, True)
                oSync = Nothing

                Me.FormBorderStyle = FormBorderStyle.Sizable
                Me.AutoScroll = True
                Me.ControlBox = True

                ' Bindings and the navigation bar update are applied only after the layout
                ' controls exist, and only when a binding source was supplied.
                If Me.EntityBindingSource IsNot Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If
            Else
                ' The two messages tell apart a file name that was never set from a name whose
                ' file could not be found or built.
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            ' The title is the text after the last backslash. For example, "C:\L\Products
            ' Memo.dly" gives "Products Memo.dly". With no backslash, LastIndexOf returns -1 and
            ' the whole name is used.
            Me.Text = CurrentLayoutFileName.Substring((CurrentLayoutFileName.LastIndexOf("\") + 1))
        Catch ex As Exception

            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub
    ''' <summary>
    ''' showEntity Displays the current layout
    ''' </summary>
    Public Function ShowEntity() As Object
        ' The open event and the form-open math functions run before the form becomes visible.
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
        CalculateMathFunctions(MathMode.FormOpen)
        Try
            If HostApplication IsNot Nothing Then
                ' Shown owned by the host application cast to Form. If the host is not a Form, the
                ' InvalidCastException goes to the general Catch, which logs it and returns
                ' Cancel.
                Me.Show(CType(HostApplication, Form))
            Else
                MyBase.Show()
            End If
        Catch FormatEx As FormatException
            ' A FormatException while showing lets the user open the form without data. Yes strips
            ' every binding and shows the form plainly; No falls through to the final return.
            If MessageBox.Show(FormatEx.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' All controls lose their bindings here, nested controls included.
                For Each cCtl As Control In Me.Controls
                    ClearDataBindings(cCtl)
                Next
                Try
                    MyBase.Show()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntity:System.FormatException")
                End Try
                Return System.Windows.Forms.DialogResult.Cancel
            End If

        Catch ex As OutOfMemoryException
            ' The message is shown and control falls to the final return, so the form is not shown
            ' again.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return System.Windows.Forms.DialogResult.Cancel
        End Try
        ' Every path through this function returns DialogResult.Cancel, and the form is shown
        ' modeless, so the result does not report what the user did in the form.
        Return System.Windows.Forms.DialogResult.Cancel
    End Function

End Class
