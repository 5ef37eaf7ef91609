' Hosts an edit form for one opportunity product whose controls come from a layout file rather
' than from fixed designer code. The constructor stores the host objects, entity managers, binding
' source and preferences, then resolves the layout path through CurrentLayoutFileExists. That
' method may seed template files or open a DesignerShell before accepting the path.
' PopulateControls then builds the controls with FormLayoutSync, binds them and updates the nav
' bar, all inside one SuspendLayout/ResumeLayout pair. ShowEntity raises the open event, runs the
' form-open math functions and shows the form owned by the host window. Afterwards, each
' CurrentChanged on the binding source pushes the new item's values into the top-level controls.
#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data
Imports System.Threading.Thread
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Persons
Imports Act.UI
Imports Act.UI.Action
Imports Act.UI.DataLookUpSettings
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Imports Gallanex.UI.Mail
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Components

#End Region

#Region " Gallanex Products "

Partial Public Class frmSubEntityItemEditGallanexProducts
  Inherits CustomControls.FormDataEntryGallanex


#Region " Product Designer Fields "

  ''' <summary>
  ''' Fallback name: EntityName returns it only when no entity manager is set and the host table is
  ''' not one of the four mapped tables, and EntityDisplayName returns it whenever no manager is
  ''' set.
  ''' </summary>
  Private _EntityName As String = String.Empty

#End Region

#Region " Form Fields "
#End Region

#Region " Form Cotrols "
  Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip
  ''' <summary>
  ''' The constructor points this at the binding source's DataSource and DataMember, with the form
  ''' as container, but only when a binding source was passed.
  ''' </summary>
  Private Property errorProvider1 As System.Windows.Forms.ErrorProvider

#End Region

#Region " Usercontrols"

  Private WithEvents usrPanelNavBar As usrPanelNavBarV2
  Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact

#End Region

#Region " Entity "
  ''' <summary>
  ''' Declared WithEvents so the Handles clauses below follow the field, and assigning a new
  ''' BindingSource through EntityBindingSource moves those handlers to the new instance.
  ''' </summary>
  Private WithEvents _EntityBindingSource As BindingSource
  ''' <summary>
  ''' Both modes stay Unknown until the constructor copies in the caller's values.
  ''' </summary>
  Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.Unknown
  Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.Unknown
#End Region

#Region " Parent Entity "
#End Region

#Region " Fields "
  Private _ACTTable As String = String.Empty
  Private _NeedToRefreshList As Boolean = False
  Private _isDirty As Boolean = False
  Friend _isNew As Boolean = False
  ''' <summary>
  ''' Defaults to True and is read and written only through RememberLastPosition in this code.
  ''' </summary>
  Private _RememberLastPosition As Boolean = True
#End Region

#Region " Class Declarations "
  ''' <summary>
  ''' Assigned only after CurrentLayoutFileExists returns True, so it is either empty or a path that
  ''' existed at that moment; PopulateControls warns when it is still empty.
  ''' </summary>
  Private CurrentLayoutFileName As String = String.Empty
#End Region

#Region " Properties "

  Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
    Get
      Return Me._EntityViewMode
    End Get
    Set(ByVal value As GallanexEnumorators.EntityViewMode)
      Me._EntityViewMode = value
    End Set
  End Property

  Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
    Get
      Return Me._EntityTabMode
    End Get
    Set(ByVal value As GallanexEnumorators.EntityTabMode)
      Me._EntityTabMode = value
    End Set
  End Property

  ''' <summary>
  ''' Shared, so every instance of this form reads and writes the same _Activity value.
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

  Public Property RememberLastPosition() As Boolean
    Get
      Return Me._RememberLastPosition
    End Get
    Set(ByVal value As Boolean)
      Me._RememberLastPosition = value
    End Set
  End Property

#End Region

#Region " Entity Methods "

  ''' <summary>
  ''' Needs EntityManagerOpportunityProduct to be set, since it reads the managed entity's name
  ''' directly before passing it to ProperCase.
  ''' </summary>
  Public Function GetEntityName() As String
    Return ProperCase(EntityManagerOpportunityProduct.ManagedEntity.Name)
  End Function

  Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)
    Return Me._EntityManagerOpportunityProduct
  End Function

  Public Function GetEntityDescriptor() As CustomEntityDescriptor
    Return Me._EntityDescriptor
  End Function

  ''' <summary>
  ''' Returns the binding source's current item cast to OpportunityProduct, so the cast fails if the
  ''' list holds items of another type.
  ''' </summary>
  Public Function GetEntityItem() As OpportunityProduct
    Return CType(EntityBindingSource.Current, OpportunityProduct)
  End Function

  Public Function GetEntityBindingSource() As BindingSource
    Return EntityBindingSource
  End Function

  Public Function GetEntityGridEx() As GridEX
    Return Me._EntityGridEx
  End Function

  Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Return Me._ParentEntityManager
  End Function

  Public Function GetParentEntityItem() As CustomSubEntityGallanex
    Return Me._ParentEntityItem
  End Function

  Public Function GetHostFramework() As ActFramework
    Return HostFramework
  End Function

  ''' <summary>
  ''' HostApplication is typed Object, so the value is converted to ActApplication on return and a
  ''' host of any other type fails here.
  ''' </summary>
  Public Function GetHostApplication() As ActApplication
    Return HostApplication
  End Function


#End Region

#Region " Form Properties "
  ''' <summary>
  ''' Kept as Object because ShowEntity casts it to Form to use as the owner window.
  ''' </summary>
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
  ''' Whatever object is passed, this reads and writes the single form-wide _isDirty flag.
  ''' </summary>
  Private Property isDirty(ByVal cObject As Object) As Boolean
    Get
      Return Me._isDirty
    End Get
    Set(ByVal value As Boolean)
      Me._isDirty = value
    End Set
  End Property

  Private Property NeedToRefreshList() As Boolean
    Get
      Return Me._NeedToRefreshList
    End Get
    Set(ByVal value As Boolean)
      Me._NeedToRefreshList = value
    End Set
  End Property

  Private Property EntityGridEx() As GridEX
    Get
      Return Me._EntityGridEx
    End Get
    Set(ByVal value As GridEX)
      Me._EntityGridEx = value
    End Set
  End Property

  ''' <summary>
  ''' Resolves in three steps: the manager's entity name when a manager exists, else a fixed
  ''' upper-case name for the contact, company, group or opportunity table, else _EntityName. For
  ''' example, with no manager and HostTableName set to TBL_COMPANY, it returns "COMPANY" even after
  ''' the setter has stored another name.
  ''' </summary>
  Public Property EntityName() As String
    Get
      If Me.EntityManagerOpportunityProduct IsNot Nothing Then
        Return EntityManagerOpportunityProduct.ManagedEntity.Name
      Else
        With HostTableName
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
        End With
        Return _EntityName
      End If

    End Get
    Set(ByVal value As String)
      Me._EntityName = value
    End Set
  End Property

  ''' <summary>
  ''' Unlike EntityName, there is no host-table mapping here; without a manager it returns
  ''' _EntityName directly.
  ''' </summary>
  Friend ReadOnly Property EntityDisplayName() As String
    Get
      If Me.EntityManagerOpportunityProduct IsNot Nothing Then
        Return EntityManagerOpportunityProduct.ManagedEntity.DisplayName
      Else
        Return Me._EntityName
      End If
    End Get
  End Property

  Private Property EntityDescriptor() As CustomEntityDescriptor
    Get
      Return Me._EntityDescriptor
    End Get
    Set(ByVal value As CustomEntityDescriptor)
      Me._EntityDescriptor = value
    End Set
  End Property

  Friend Property EntityManagerOpportunityProduct() As CustomSubEntityManager(Of OpportunityProduct)
    Get
      Return Me._EntityManagerOpportunityProduct
    End Get
    Set(ByVal value As CustomSubEntityManager(Of OpportunityProduct))
      Me._EntityManagerOpportunityProduct = value
    End Set
  End Property

  Private Property EntityBindingSource() As BindingSource
    Get
      Return Me._EntityBindingSource
    End Get
    Set(ByVal value As BindingSource)
      Me._EntityBindingSource = value
    End Set
  End Property

  Private Property ParentEntityItem() As CustomSubEntityGallanex
    Get
      Return Me._ParentEntityItem
    End Get
    Set(ByVal value As CustomSubEntityGallanex)
      Me._ParentEntityItem = value
    End Set
  End Property


  Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      Return Me._ParentEntityManager
    End Get
    Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
      Me._ParentEntityManager = value
    End Set
  End Property

  Private Property ACTTable() As String
    Get
      Return Me._ACTTable
    End Get
    Set(ByVal value As String)
      Me._ACTTable = value
    End Set
  End Property


#End Region

#Region " Methods "

  ''' <summary>
  ''' The stored name changes only when the file exists or can be created; otherwise the previous
  ''' name is kept and nothing is reported to the caller.
  ''' </summary>
  Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
    If CurrentLayoutFileExists(CurrentLayoutFileName) Then
      Me.CurrentLayoutFileName = CurrentLayoutFileName
    End If
  End Sub

  ''' <summary>
  ''' Returns True at once when the layout file exists. Otherwise it seeds the layout file's folder
  ''' (the path JustPath returns) from the plugin's OpportunityTemplates folder, choosing one of two
  ''' template sets by whether the product entity has a Cost field. If the file is still missing
  ''' after that, it opens a DesignerShell for the path, and the final File.Exists check decides the
  ''' result. Any exception is logged and gives False.
  ''' </summary>
  Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
    Try
      If File.Exists(CurrentLayoutFileName) Then
        Return True
      Else
        'May not always have a default value.
        Dim CreateFile As String = String.Empty
        ' Looks up the field by alias first and falls back to its display name, so a Cost field
        ' found either way selects the first template set.
        Dim oCostCustom As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("Cost", EntityManagerOpportunityProduct)
        If oCostCustom Is Nothing Then
          oCostCustom = GetFieldDescriptorByDisplayName("Cost", EntityManagerOpportunityProduct)
        End If
        If oCostCustom IsNot Nothing Then
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products.dly"
          ' Each copy runs only when the destination is missing and the template exists, so
          ' existing files are never overwritten and absent templates are skipped. The two sets
          ' write to the same destination names; for example, ProductsInt.dly from the second set
          ' lands as Products.dly. Whichever set reaches a folder first therefore stays.
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\Products.dly")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\Products.dly")
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLine.dly"
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products Memo.dly"
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\Products Memo.dly")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctions.xml"
          ' The PRODUCT_SERVICE prefix is dropped on copy, so the destination is always
          ' MathFunctions.xml.
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
        Else
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\ProductsInt.dly"
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\Products.dly")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\Products.dly")
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLineInt.dly"
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MemoInt.dly"
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\Products Memo.dly")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
          CreateFile = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctionsInt.xml"
          If Not (File.Exists(JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")) And File.Exists(CreateFile) Then File.Copy(CreateFile, JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
        End If
      End If

      ' The seeded files create the requested layout only when its name matches one of them;
      ' otherwise a DesignerShell is built for the path, with the current entity name and its
      ' descriptor. The instance is not kept.
      If Not File.Exists(CurrentLayoutFileName) Then
        Dim oShell As New DesignerShell(CurrentLayoutFileName, Me.FindForm, HostTableName, Me.EntityName, HostApplication, HostFramework, Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName), True, True)
      End If
      If File.Exists(CurrentLayoutFileName) Then Return True Else Return False
    Catch ex As Exception
      LogError.Write(ex, "CurrentlayoutFileExists")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Calls itself for each child before calling the base method for the parent, so nested controls
  ''' are visited depth first and each gets its own base call. For example, a panel holding a text
  ''' box gives the text box's call first, then the panel's.
  ''' </summary>
  Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
    If e.Control.HasChildren() Then
      For Each c As Control In e.Control.Controls
        OnControlAdded(New ControlEventArgs(c))
      Next
    End If
    MyBase.OnControlAdded(e)
  End Sub

  Private Sub EntityBinding_AddingNew() Handles _EntityBindingSource.AddingNew
    Try
      Dim sName As String = ""
    Catch ex As Exception
      LogError.Write(ex, "EntityBinding_AddingNew")
    End Try


  End Sub

  ''' <summary>
  ''' Walks only the form's direct controls, not their descendants. An exception from one SetValues
  ''' call ends the loop for the remaining controls and is only logged.
  ''' </summary>
  Private Sub EntityBinding_CurrentChanged() Handles _EntityBindingSource.CurrentChanged
    Try
      For Each CntrlEx As Control In MyClass.Controls
        SetValues(CntrlEx)
      Next
    Catch ex As Exception
      LogError.Write(ex, "EntityBinding_CurrentChanged")
    End Try

  End Sub

  Private Sub EntityBinding_CurrentItemChanged() Handles _EntityBindingSource.CurrentItemChanged
    Try
      Dim sName As String = ""
    Catch ex As Exception
      LogError.Write(ex, "EntityBinding_CurrentItemChanged")
    End Try

  End Sub

  Private Sub EntityBinding_PositionChanged() Handles _EntityBindingSource.PositionChanged
    Try
      Dim sName As String = ""
    Catch ex As Exception
      LogError.Write(ex, "EntityBinding_PositionChanged")
    End Try

  End Sub
  ''' <summary>
  ''' Constructor when called from Imports
  ''' </summary>

  Public Sub New(ByVal HostApplication As Object, _
                 ByVal HostFramework As ActFramework, _
                 ByVal HostTableName As ACTData.ACTTableName, _
                 ByVal EntityViewMode As GallanexEnumorators.EntityViewMode,
                  ByVal EntityTabMode As GallanexEnumorators.EntityTabMode,
                 ByVal cEntityManager As CustomSubEntityManager(Of OpportunityProduct), _
                 ByVal cBindingSource As BindingSource, _
                 ByVal OpportunityProduct As OpportunityProduct,
                 ByVal Opportunity As Opportunity,
                 ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                 ByVal cParentEntityItem As CustomSubEntityGallanex, _
                 ByVal cEntityGridEx As GridEX, _
                 ByVal Preferences_Entity As Preferences_View, _
                 ByVal Preferences As Preferences_Impact, _
                 ByVal CurrentLayoutFileName As String)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Order matters: the entity manager must be set before the descriptor lookup and before
    ' CurrentLayoutFileExists, because both read the manager's entity name, and the Cost lookup
    ' also uses the manager.
    Try
      Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework
      Me.HostTableName = HostTableName
      Me.EntityBindingSource = cBindingSource
      Me.EntityManagerOpportunityProduct = cEntityManager
      Me.Opportunity = Opportunity
      ' Throws when cEntityManager is Nothing; the Catch below rethrows it, so the form is not
      ' constructed.
      Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityManagerOpportunityProduct.ManagedEntity.Name)
      Me.EntityGridEx = cEntityGridEx
      Me.ParentEntityManager = cParentEntityManager
      Me.ParentEntityItem = cParentEntityItem
      Me.Preferences_Entity = Preferences_Entity
      Me.PreferencesNetwork = Preferences
      Me.EntityViewMode = EntityViewMode
      Me.EntityTabMode = EntityTabMode
      ' This can copy template files or open the designer while the form is still being
      ' constructed; if it fails, CurrentLayoutFileName stays empty.
      If CurrentLayoutFileExists(CurrentLayoutFileName) Then
        Me.CurrentLayoutFileName = CurrentLayoutFileName
      End If
      ' The error provider follows the same data source and member as the binding source, so it
      ' can report errors on the bound items.
      If Not EntityBindingSource Is Nothing Then
        errorProvider1.DataSource = EntityBindingSource.DataSource
        errorProvider1.DataMember = EntityBindingSource.DataMember
        errorProvider1.ContainerControl = Me 'form
        errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
      End If
      Dim sPreferenceFolder As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder
      Dim sLocalPath As String = sPreferenceFolder & "Gallanex.UI.Toolkit\"
      ' The workgroup folder is the shared root for both preference objects and the fallback
      ' shared folder below.
      Dim sSharedPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

      ' A caller-supplied preference object is kept; one is built from the local and shared paths
      ' only when Nothing was passed.
      If PreferencesNetwork Is Nothing Then
        PreferencesNetwork = New Preferences_Impact(sLocalPath, sSharedPath, HostFramework.CurrentDatabase)
      End If
      ' If the configured shared folder does not exist, it falls back to the Gallanex\Toolkit
      ' folder under the workgroup path.
      If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
        PreferencesNetwork.PreferenceFolderShared = sSharedPath & "\Gallanex\Toolkit\"
      End If
      If Me.Preferences_Entity Is Nothing Then
        ' EntityName here resolves to the manager's entity name, since the manager was set above;
        ' the view preferences reuse the network object's shared preferences.
        Me.Preferences_Entity = New Preferences_View(sLocalPath, sSharedPath, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
      End If
    Catch ex As Exception
      ' A bare Throw rethrows the original exception with its stack, so the caller sees the real
      ' failure.
      Throw
    End Try
    ' Set Suspend
    Me.SuspendLayout()
    ' Add Controls via Layout Files if found
    PopulateControls()
    ' Runs while layout is suspended, so the nav bar and the layout-built controls are laid out
    ' once, at ResumeLayout.
    NavBarAdd()
    UpdateNavBar()
    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
    Me.ResumeLayout()
  End Sub

  ''' <summary>
  ''' The string argument is not used; this overload lets outside callers rebuild the controls from
  ''' the current layout file.
  ''' </summary>
  Public Sub PopulateControls(ByVal ss As String)
    PopulateControls()

  End Sub

  ''' <summary>
  ''' Checks the stored path again, which can reseed templates or reopen the designer if the file
  ''' was removed since construction.
  ''' </summary>
  Private Sub PopulateControls()
    Try
      If Me.CurrentLayoutFileName <> String.Empty AndAlso CurrentLayoutFileExists(Me.CurrentLayoutFileName) Then
        ' Only the construction is used; the reference is dropped right after.
        Dim oFLS As New FormLayoutSync(Me, Me.CurrentLayoutFileName, True)
        oFLS = Nothing
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Me.AutoScroll = True
        Me.ControlBox = True

        ' Binding and the nav bar refresh need a binding source, so without one the form shows
        ' unbound controls.
        If Not Me.EntityBindingSource Is Nothing Then
          SetBinding()
          UpdateNavBar()
        End If
      Else
        If Me.CurrentLayoutFileName = String.Empty Then
          MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
          MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & Me.CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
      End If
      ' Uses the text after the last backslash as the title; for example "C:\Layouts\Products.dly"
      ' gives "Products.dly". An empty name gives index -1 + 1 = 0 and an empty title.
      Me.Text = Me.CurrentLayoutFileName.Substring(Me.CurrentLayoutFileName.LastIndexOf("\") + 1)
    Catch ex As Exception
      LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
    End Try
  End Sub

#Region " Show Entity "
  ''' <summary>
  ''' The open event and the FormOpen math run before the form is shown, so computed values are in
  ''' place on first display. Every path that returns gives DialogResult.Cancel, and the OutOfMemory
  ''' and declined-format paths also reach the final Cancel.
  ''' </summary>
  Public Function ShowEntity()
    RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs())
    CalculateMathFunctions(MathMode.FormOpen)
    Try
      If Not HostApplication Is Nothing Then
        ' If HostApplication is not a Form, the cast throws, and the general Catch below logs it
        ' and returns Cancel without showing the form.
        Me.Show(CType(HostApplication, Form))
      Else
        MyBase.Show()
      End If
    Catch fe As System.FormatException
      ' Answering Yes clears the bindings of all controls and shows the form without
      ' data. Answering No leaves the form unshown.
      If MessageBox.Show(fe.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
        ' Only the form's direct controls are passed to ClearDataBindings here.
        For Each cControl As Control In Me.Controls
          ClearDataBindings(cControl)
        Next
        Try
          MyBase.Show()
        Catch e As Exception
          LogError.Write(e, "ShowEntity:System.FormatException")
        End Try
        Return System.Windows.Forms.DialogResult.Cancel
      End If
    Catch oe As System.OutOfMemoryException
      ' After the message the form stays unshown and execution falls through to the final Cancel.
      MessageBox.Show(oe.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch e As System.Exception
      LogError.Write(e, "ShowEntity:System.Exception")
      Return System.Windows.Forms.DialogResult.Cancel
    End Try
    Return System.Windows.Forms.DialogResult.Cancel
  End Function

#End Region

#End Region
End Class
#End Region
