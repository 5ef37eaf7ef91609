' Builds a panel of cascading pickers: for each field in CascadingFields it adds a label and a
' BaseControl picker. Each picker gets the same entity manager, binding source, pick-list table
' and Excel file and sheet, plus a PickListPosition counting up from zero. Setup runs on the first
' paint. In design mode, LoadPreferences opens the wizard when no field list is set. At run time,
' InitControls builds the pickers directly. After that, setting CascadingFields,
' CascadingExcelFile or PickListTable clears every child control and rebuilds the panel right
' away. DBFieldDescriptor keeps a cached field descriptor, and InitControls overwrites that cache
' with each field it looks up.
#Region "imports"

Imports DevExpress.XtraEditors
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Act.UI.LayoutDesigner
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Shared
Imports Act.Shared.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing

#End Region ' imports

<CustomControl(False)> _
<LayoutToolboxItemFriendlyName()> Public Class CascadingPanel
    Inherits PanelGallanex
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HostApplication = ActApplication.Instance
        ' The host application and framework come from the shared instance when the panel is
        ' built. InitControls and DBFieldDescriptor use the framework, and LoadPreferences reads
        ' the application's status bar.
        HostFramework = ActApplication.Instance.ActFramework
        'This is a fix for Designer Load Being Flaky
        AddHandler Me.Paint, AddressOf me_paint

    End Sub

    'This is a fix for Designer Load Being Flaky
    Private Sub me_paint(ByVal sender As System.Object, ByVal e As PaintEventArgs)
        ' The handler is detached before any setup, so setup runs on the first paint only. Later
        ' repaints, including the one PickListTable's setter asks for through Invalidate, do not
        ' run it again.
        RemoveHandler Me.Paint, AddressOf me_paint
        ' Setup runs only while PreferencesComponent is Nothing. Assigning that property before
        ' the first paint skips both the wizard and the picker build.
        If Me.DesignMode Then
            If PreferencesComponent Is Nothing Then LoadPreferences()
        Else
            If PreferencesComponent Is Nothing Then InitControls()
        End If
    End Sub

    Public Sub Me_Disposed() Handles Me.Disposed
    End Sub

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _entityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _entityBindingSource = value
        End Set
    End Property

    ''' <summary>
    ''' InitControls replaces this on every rebuild with a manager looked up by EntityName, so a
    ''' value assigned from outside lasts only until the next rebuild. The DBFieldDescriptor lookup
    ''' for CustomEntity tables also uses it.
    ''' </summary>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- Drop Down Cascading"
        End Get
    End Property

    Private _entityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.ACT
    Private SessionType As GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.None

    Private _TableName As ACTData.ACTTableName
    Private _PreferencesComponent As Preferences_Component
    Private _CascadingFields As String = String.Empty
    Private _CascadingExcelFile As String = String.Empty
    ''' <summary>
    ''' The PickListExcelSheetName getter turns an empty value back into this default.
    ''' </summary>
    Private _PickListExcelSheetName As String = "Sheet1"
    Private _PickListTable As String = String.Empty
    Private _RunDesignerWizard As Boolean = True
    Private _text As String = String.Empty

#Region "Properties"
    Private _ButtonText As String = String.Empty

    Private _EntityName As String = String.Empty
    Private _columnName As String = String.Empty
    Private _IsLimitToList As Boolean = False
    Private _DBFieldDescriptor As DBFieldDescriptor = Nothing
    Private _actCustomFieldDescriptor As CustomEntityFieldDescriptor = Nothing
    Private _tableType As ACTData.ACTTableName = 0
    Private _actFieldDataType As FieldDataType = FieldDataType.Character
    Private _DropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDown

    <Browsable(False)> _
    Public Property IsLimitToList() As Boolean
        Get
            Return _IsLimitToList
        End Get
        Set(ByVal value As Boolean)
            _IsLimitToList = value
        End Set
    End Property

    <Browsable(False)> _
    Private Property ActFieldDataType() As FieldDataType
        Get
            Return _actFieldDataType
        End Get
        Set(ByVal value As FieldDataType)
            _actFieldDataType = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ColumnName() As String
        Get
            Return _columnName
        End Get
        Set(ByVal value As String)
            _columnName = value
        End Set
    End Property

    <Category("Act Data")> _
    Public Property TableType() As ACTData.ACTTableName
        Get
            Return _tableType

        End Get
        Set(ByVal value As ACTData.ACTTableName)
            _tableType = value
        End Set
    End Property

    <Category("ACT!"), Browsable(False)> _
    Private Property DBFieldDescriptor() As Act.Framework.ComponentModel.DBFieldDescriptor
        Get
            ' The lookup is lazy. It runs only when nothing is cached, ColumnName is set and
            ' TableType is not None. History finds nothing, so for History the lookup is tried
            ' again on every read. Each custom table type goes through the same lookup as its base
            ' table; for example, Company_Custom resolves like Company.
            If _DBFieldDescriptor Is Nothing And
                ColumnName <> String.Empty And
                TableType <> ACTData.ACTTableName.None Then
                Select Case TableType
                    Case ACTData.ACTTableName.Contacts
                        _DBFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.Company
                        _DBFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.Group
                        _DBFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.History
                    Case ACTData.ACTTableName.Opportunity
                        _DBFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ColumnName)
                    Case ACTData.ACTTableName.Contacts_Custom
                        _DBFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(ColumnName, HostFramework)

                    Case ACTData.ACTTableName.Company_Custom
                        _DBFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(ColumnName, HostFramework)

                    Case ACTData.ACTTableName.Group_Custom

                        _DBFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(ColumnName, HostFramework)

                    Case ACTData.ACTTableName.Opportunity_Custom
                        _DBFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ColumnName)
                    Case ACTData.ACTTableName.CustomEntity
                        _DBFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetDBFieldDescriptorByANYString(Me.ColumnName, EntityManager)
                    Case ACTData.ACTTableName.None

                End Select
                If _DBFieldDescriptor IsNot Nothing Then
                    ' The mutable type is tested first because it also passes the
                    ' DBFieldDescriptor test. Its field type is read through the cast to that
                    ' type.
                    If TypeOf _DBFieldDescriptor Is MutableEntityFieldDescriptor Then
                        ActFieldDataType = CType(_DBFieldDescriptor, MutableEntityFieldDescriptor).ACTFieldType
                    ElseIf TypeOf _DBFieldDescriptor Is DBFieldDescriptor Then
                        ActFieldDataType = _DBFieldDescriptor.ACTFieldType
                    Else
                        ActFieldDataType = FieldDataType.Character
                    End If
                End If

            End If

            ' This may hold whatever InitControls last stored, which is the descriptor of the last
            ' field it found rather than one for ColumnName.
            Return _DBFieldDescriptor
        End Get
        Set(ByVal value As DBFieldDescriptor)
            _DBFieldDescriptor = value
        End Set
    End Property

    <Category("ACT!"), Browsable(False)> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Public Property CascadingFields() As String
        Get
            Return _CascadingFields
        End Get
        Set(ByVal value As String)
            _CascadingFields = value
            ' Every assignment rebuilds the pickers at once, even while other settings are still
            ' being changed.
            InitControls()
        End Set
    End Property

    <Category("Custom"), Browsable(True), Description("Set the field to link to")> _
    Public Property CascadingExcelFile() As String
        Get
            Return _CascadingExcelFile
        End Get
        Set(value As String)
            _CascadingExcelFile = value
            InitControls()
        End Set
    End Property

    Public Property PickListExcelSheetName() As String
        Get
            ' Nothing also compares equal to String.Empty in Visual Basic, so this getter never
            ' returns an empty name.
            If Me._PickListExcelSheetName = String.Empty Then _PickListExcelSheetName = "Sheet1"
            Return _PickListExcelSheetName
        End Get
        Set(value As String)
            _PickListExcelSheetName = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ACTLookupTable() As String
        Get
            ' Read-only alias that returns PickListTable unchanged.
            Return PickListTable
        End Get

    End Property


    <Category("Custom"),
     Description("Select the table to use in the cascading drop down."),
      DefaultValue("c"),
      Browsable(True)>
    Public Property PickListTable() As String
        Get
            Return _PickListTable

        End Get
        Set(ByVal value As String)
            _PickListTable = value
            ' The pickers are rebuilt so they use the new table, then the panel is repainted.
            InitControls()
            Me.Invalidate()
        End Set
    End Property

    Public Property ButtonText() As String
        Get
            Return _ButtonText

        End Get
        Set(ByVal value As String)
            _ButtonText = value
        End Set
    End Property

    <Browsable(False), Category("ACT!")> _
    Public Property PreferencesComponent() As Preferences_Component
        Get
            Return _PreferencesComponent

        End Get
        Set(ByVal Value As Preferences_Component)
            _PreferencesComponent = Value

        End Set
    End Property

#End Region

#Region "DropDown"

    <Browsable(True), Category("ACT!")> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return _DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            _DropDownStyle = value
        End Set
    End Property

#End Region

#Region "Methods"
    ' This class is for the custom control panel to handle Dropdowncascade

    Friend Function LoadPreferences() As Boolean
        Try
            ' When no entity name is set, it is taken from the text in the centre of the host's
            ' status bar.
            If EntityName = String.Empty Then EntityName = HostApplication.StatusBarTextCenter

            If CascadingFields = String.Empty Then
                ' The wizard gets this panel and the framework. After OK, the assignments to
                ' CascadingFields, PickListTable and CascadingExcelFile each rebuild the pickers.
                ' The sheet name is set only after those rebuilds. The explicit InitControls at
                ' the end is the one rebuild that uses every new setting.
                Using makelist As wzdDropdownCascade = New wzdDropdownCascade(Me, HostFramework)
                If makelist.ShowDialog() = DialogResult.OK Then


                    CascadingFields = makelist.GetFieldsString.ToString()
                    PickListTable = makelist.GetPickListTable.ToString
                    CascadingExcelFile = makelist.GetCascadingExcelFile.ToString
                    PickListExcelSheetName = makelist.GetCascadingExcelSheetName.ToString
                    Me.Text = makelist.GetButtonText.ToString
                    InitControls()
                End If
                End Using
                ' This is cleared whether the wizard was accepted or cancelled.
                RunDesignerWizard = False
            Else
                InitControls()
            End If
            If Me.DesignMode Then

            End If

            ' Returns True even when the wizard was cancelled. False means an exception was caught
            ' and logged.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "PanelCascadeGallanex:LoadPreferences")
        End Try
        Return False

    End Function

    ''' <summary>
    ''' The Refresh argument is ignored; this simply rebuilds the pickers.
    ''' </summary>
    Public Sub InitControlsxxxx(ByVal Refresh As Boolean)
        InitControls()
    End Sub

    Friend Sub InitControls()
        Try
            ' An empty field list removes any pickers already on the panel and returns.
            If String.IsNullOrEmpty(Me.CascadingFields) Then
                ClearCascadeControls()
                Exit Sub
            End If
            ' The manager is looked up again by EntityName on every rebuild, so a changed
            ' EntityName takes effect at the next rebuild.
            EntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityName)

            ClearCascadeControls()
            ' Entries look like "source:field", separated by "|" or ","; one without ":"
            ' names the field alone.
            Dim fields() As String = CascadingFields.Split(New Char() {"|"c, ","c})
            ' Row layout in pixels: the label sits at x 5, the picker at x 105, the first row at y
            ' 15, and each later row 30 lower.
            Dim leftloc = 5
            Dim toploc = 15
            Dim increase = 30

            Dim i As Integer = 0
            For Each s As String In fields

                ' For "Region:State" this gives "State", and the next line gives "Region". For
                ' "State" with no colon, IndexOf returns -1, so Substring(0) keeps the whole entry
                ' here. Max(-1, 0) gives 0, so the name on the next line is empty.
                Dim actDataName As String = s.ToString.Substring(s.ToString.IndexOf(":") + 1)
                Dim lablname As String = s.ToString.Substring(0, System.Math.Max(s.ToString.IndexOf(":"), 0))

                ' This overwrites the cached descriptor that the DBFieldDescriptor property
                ' returns. After the loop it holds the last field's descriptor. An entry whose
                ' field is not found (a blank entry, or a source cut at a comma) is skipped.
                Me._DBFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetDBFieldDescriptorByANYString(actDataName, EntityManager)
                If Me._DBFieldDescriptor Is Nothing Then Continue For

                Dim ctrlLabel As New LabelGallanex
                ' The hex suffix is a hash of the current time text, so it changes only between
                ' rebuilds done in different seconds. Within one rebuild, the field name is what
                ' tells the controls apart.
                ctrlLabel.Name = Convert.ToString("lblcascade") & actDataName & "_" & DateTime.Now.ToString.GetHashCode.ToString("x").ToUpper()
                ctrlLabel.Text = actDataName & Convert.ToString(" :")
                ctrlLabel.Location = New Point(leftloc, toploc)
                ctrlLabel.Size = New Size(90, 20)
                ctrlLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                ' Labels are disabled in design mode and enabled at run time.
                ctrlLabel.Enabled = Not DesignMode
                Me.Controls.Add(ctrlLabel)

                Dim ctrlBC As New Gallanex.Common.Classes.CustomControls.BaseControl()
                ctrlBC.Name = Convert.ToString("cbocascade") & actDataName & "_" & DateTime.Now.ToString.GetHashCode.ToString("x").ToUpper()

                ctrlBC.EntityManager = EntityManager

                ctrlBC.Text = actDataName
                ctrlBC.PickListCascadeTable = Me.PickListTable
                ctrlBC.PickListExcelFile = Me.CascadingExcelFile
                ctrlBC.PickListExcelSheetName = Me.PickListExcelSheetName
                ' i goes up only when a picker is added, so positions have no gaps. With fields
                ' "A,X,B" where X is not found, A gets 0 and B gets 1.
                ctrlBC.PickListPosition = i
                ctrlBC.RunDesignerWizard = False
                ctrlBC.EntityBindingSource = Me.EntityBindingSource
                ' The column comes from the descriptor just looked up, while FieldName keeps the
                ' text from the list entry.
                ctrlBC.ColumnName = Me._DBFieldDescriptor.ColumnName
                ctrlBC.FieldName = actDataName
                ctrlBC.EntityName = EntityName
                ctrlBC.TableType = ACTData.ACTTableName.CustomEntity
                ctrlBC.ShowLabel = False
                ctrlBC.ImpactBorderStyle = CustomControls.ImpactBorderStyle.ActBlack
                ' The picker starts 100 pixels right of its label, which leaves 10 pixels after
                ' the 90-pixel label. It is anchored left and right, so it stretches when the
                ' panel is widened.
                ctrlBC.Location = New Point(leftloc + 100, toploc)
                ctrlBC.Size = New Size(200, 26)
                ctrlBC.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                Me.Controls.Add(ctrlBC)

                toploc += increase
                ' The height follows the last row. For three pickers, the rows sit at y 15, 45 and
                ' 75, toploc ends at 105, and the panel height becomes 135. The width is fixed at
                ' 320.
                Me.Height = toploc + 30
                Me.Width = 320
                i += 1
            Next

        Catch ex As Exception
            ' An exception ends the loop after it is logged. Pickers added before the failure stay
            ' on the panel.
            LogError.Write(ex, "PluginMode.LoadControls")
        End Try
    End Sub

    Private Sub ClearCascadeControls()
        ' The controls are copied out before Clear so that disposing them does not change the
        ' collection being looped over. This removes and disposes every child control, not only
        ' the pickers. With no children, the array is empty and nothing is disposed.
        Dim old(Me.Controls.Count - 1) As Control
        Me.Controls.CopyTo(old, 0)
        Me.Controls.Clear()
        For Each c As Control In old
            c.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Any exception is logged under a panel-specific tag and then swallowed, so callers never see
    ''' an error from this method.
    ''' </summary>
    Friend Sub SavePreferences()
        Try


        Catch ex As Exception
            LogError.Write(ex, "PanelCascadeGallanex:SavePreferences")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub


    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try
    End Sub

#End Region
End Class
