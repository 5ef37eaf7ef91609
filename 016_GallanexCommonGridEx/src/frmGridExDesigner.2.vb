' A layout designer form that edits a Janus GridEX in place: each control change is written
' straight onto the grid it was handed, with no separate apply step. The constructor stores the
' host objects and sets up the entity selector checkboxes for the table type. It then fills the
' entity combos and SQL lists, loads the enum combos, and assigns Grid last. That assignment runs
' ReadGridProperties, which copies the grid's current state into the controls and only then
' attaches most change handlers, so the initial sync does not write back. The string properties
' expose control states as "TRUE"/"FALSE" text for serialising a layout.
#Region "Imports"

Imports Gallanex.Common.Classes.Utilities
Imports Janus.Windows.GridEx

Imports DevComponents.DotNetBar
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects

Imports Act.Framework.Objects
Imports Act.Framework.CustomEntities

Imports Act.UI
Imports Act.Framework

Imports Gallanex.Common.Utilities
Imports Objects = Gallanex.Common.Classes.Objects


#End Region

Partial Public Class frmGridExDesigner
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Setting this re-reads the grid into the controls through ReadGridProperties, so the controls
    ''' always reflect the grid just assigned.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return Me.m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me.m_Grid = Value
            ReadGridProperties()
        End Set
    End Property

#End Region

#Region "Serialise Properties - custom"
    ''' <summary>
    ''' The getter yields "TRUE" or "FALSE" from Boolean.ToString.ToUpper. The setter compares
    ''' case-sensitively, so "true", an empty string or any other text unchecks the box. The other
    ''' checkbox properties below follow the same pattern.
    ''' </summary>
    Public Property ClearListBeforeRefresh() As String
        Get
            Return chkClearRefresh.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkClearRefresh.Checked = True
            Else
                chkClearRefresh.Checked = False
            End If
        End Set
    End Property
    Public Property ShowGroupByheader() As String
        Get
            Return chkShowHeader.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkShowHeader.Checked = True
            Else
                chkShowHeader.Checked = False
            End If
        End Set

    End Property

    Public Property ShowTotalRow() As String
        Get
            Return chkTotalRow.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkTotalRow.Checked = True
            Else
                chkTotalRow.Checked = False
            End If
        End Set

    End Property
    ''' <summary>
    ''' Unlike its siblings, this one is checked unless the value is exactly "FALSE", so an empty or
    ''' missing saved value leaves the grid shown.
    ''' </summary>
    Public Property ShowGridEx() As String
        Get
            Return chkShowGridEx.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "FALSE" Then
                chkShowGridEx.Checked = False
            Else
                chkShowGridEx.Checked = True
            End If
        End Set

    End Property
    Public Property ShowChart() As String
        Get
            Return chkShowChart.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkShowChart.Checked = True
            Else
                chkShowChart.Checked = False
            End If
        End Set

    End Property
    Public Property ShowPivot() As String
        Get
            Return chkShowPivot.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkShowPivot.Checked = True
            Else
                chkShowPivot.Checked = False
            End If
        End Set

    End Property
    Public Property AutoRefresh() As String
        Get
            Return chkAutoRefresh.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkAutoRefresh.Checked = True
            Else
                chkAutoRefresh.Checked = False
            End If
        End Set

    End Property
    ''' <summary>
    ''' A non-empty string is converted implicitly to the numeric Value, so non-numeric text makes
    ''' the conversion throw. The input's enabled state follows chkAutoRefresh here, and
    ''' chkAutoRefresh_CheckedChanged keeps it in step later. An empty value resets it to 0 and
    ''' disables it.
    ''' </summary>
    Public Property AutoRefreshMinutes() As String
        Get
            Return IntAutoRefreshMinutes.Value.ToString
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                IntAutoRefreshMinutes.Value = Value
                IntAutoRefreshMinutes.Enabled = chkAutoRefresh.Checked
            Else
                IntAutoRefreshMinutes.Value = 0
                IntAutoRefreshMinutes.Enabled = False
            End If
        End Set

    End Property
    Public Property EditHyperLinksON() As String
        Get
            Return chkHyperLinkEditMode.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkHyperLinkEditMode.Checked = True
            Else
                chkHyperLinkEditMode.Checked = False
            End If
        End Set

    End Property
    ''' <summary>
    ''' The getter returns the grid's GroupByBoxVisible as "True"/"False" text without upper-casing,
    ''' and the setter discards the value.
    ''' </summary>
    Public Property FilterModeStyle() As String
        Get
            Return m_Grid.GroupByBoxVisible
        End Get
        Set(ByVal Value As String)

        End Set

    End Property
#End Region

#Region "Read Grid Properties"
    ''' <summary>
    ''' Copies grid settings into the controls, then attaches the handlers that push control changes
    ''' back to the grid. Values are set before each AddHandler so the programmatic changes do not
    ''' echo onto the grid. If an exception is logged midway, the handlers after that point stay
    ''' unattached.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try

            ' A Nothing grid leaves every control at its designer default with no handlers
            ' attached.
            If m_Grid Is Nothing = False Then
                UiColorButton1.SelectedColor = m_Grid.RowFormatStyle.BackColor
                If m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    chkRowHeaders.Checked = True
                Else
                    chkRowHeaders.Checked = False
                End If
                chkAlternatingRows.Checked = m_Grid.AlternatingColors
                chkRecordNavigator.Checked = m_Grid.RecordNavigator

                'populate all options
                m_Grid.DelayEditionOnClick = False
                ' These three lines write to the grid rather than read it, so any grid passed in
                ' gets this editing and tree-line setup.
                m_Grid.TreeLines = True
                m_Grid.TreeLineColor = Color.Blue

                ' Only the first child table is inspected. With no child tables the child-header
                ' checkbox is disabled, because its handler indexes ChildTables(0).
                If m_Grid.RootTable.ChildTables.Count <> 0 Then
                    If m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                        UiChkShowChildHeaders.Checked = True
                    Else
                        UiChkShowChildHeaders.Checked = False
                    End If
                Else
                    UiChkShowChildHeaders.Enabled = False
                End If

                If m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkShowParentHeaders.Checked = True
                Else
                    UiChkShowParentHeaders.Checked = False
                End If

                If m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkRepeatParentHeaders.Checked = True
                Else
                    UiChkRepeatParentHeaders.Checked = False
                End If


                ' These texts must match the cases in cboGroupTotals_SelectedIndexChanged exactly.
                ' A GroupTotals value outside these three leaves the combo text unchanged.
                Select Case m_Grid.GroupTotals
                    Case Janus.Windows.GridEX.GroupTotals.Always
                        cboGroupTotals.Text = "Yes"
                    Case Janus.Windows.GridEX.GroupTotals.Never
                        cboGroupTotals.Text = "No"
                    Case Janus.Windows.GridEX.GroupTotals.ExpandedGroup
                        cboGroupTotals.Text = "Only expanded"
                End Select

                ' SelectedItem matches because FillComboWithEnumValues filled these combos with
                ' the enum values themselves. This requires the constructor to fill them before
                ' assigning Grid. These combos use Handles, so the selection also fires their
                ' handlers, which write the same value back.
                cboGridlines.SelectedItem = m_Grid.GridLines
                cboGridlineStyle.SelectedItem = m_Grid.GridLineStyle
                cboScrollBars.SelectedItem = m_Grid.ScrollBars

                ' These two texts pair with cboAutoSize_SelectedIndexChanged, which treats only
                ' the "No - horizontal scroll ON" text (case-insensitively) as off and anything
                ' else as on.
                Dim lValue As Boolean = m_Grid.ColumnAutoResize
                If lValue = False Then
                    cboAutoSize.Text = "No - horizontal scroll ON"
                Else
                    cboAutoSize.Text = "Yes - horizontal scroll OFF"
                End If

                cboTotalRowPosition.SelectedItem = m_Grid.TotalRowPosition
                cboEnterKey.SelectedItem = m_Grid.EnterKeyBehavior

                'add events handlers
                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                ' The checkbox is synced just before its handler is attached, so this assignment
                ' does not write to the grid.
                chkAllowRemoveColumns.Checked = (m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True)
                AddHandler chkAllowRemoveColumns.CheckedChanged, AddressOf chkAllowRemoveColumns_CheckedChanged
                AddHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf UiChkRepeatParentHeaders_CheckedChanged
                AddHandler UiChkShowChildHeaders.CheckedChanged, AddressOf UiChkShowChildHeaders_CheckedChanged
                AddHandler UiChkShowParentHeaders.CheckedChanged, AddressOf UiChkShowParentHeaders_CheckedChanged
                AddHandler chkRecordNavigator.CheckedChanged, AddressOf chkRecordNavigator_CheckedChanged
                AddHandler chkAlternatingRows.CheckedChanged, AddressOf chkAlternatingRows_CheckedChanged
                AddHandler chkRowHeaders.CheckedChanged, AddressOf chkRowHeaders_CheckedChanged
            End If
        Catch ex As Exception
            LogError.Write(ex, "ReadGridProperties")
        End Try
    End Sub
#End Region

#Region "Private Function FillComboWithEnumValues"
    ''' <summary>
    ''' Enum.GetValues returns a typed array, and Items.AddRange needs Object(), so the values are
    ''' copied into an Object array first. The items remain the enum values, so SelectedItem can be
    ''' assigned straight to grid properties. An empty enum gives a zero-length array, because the
    ''' upper bound is Length - 1 = -1.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As ComboBox, _
       ByVal enumType As Type)
        Dim values As Array = [Enum].GetValues(enumType)
        Dim boxed(values.Length - 1) As Object

        values.CopyTo(boxed, 0)
        combo.Items.AddRange(boxed)

    End Sub

#End Region

#Region "handle controls"
    ''' <summary>
    ''' An unchecked box writes InheritableBoolean.False explicitly rather than Default.
    ''' </summary>
    Private Sub chkRowHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkRowHeaders.Checked = True Then
            m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub
    Private Sub chkAlternatingRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Grid.AlternatingColors = chkAlternatingRows.Checked
    End Sub
    Private Sub chkRecordNavigator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Grid.RecordNavigator = chkRecordNavigator.Checked
    End Sub
    Private Sub cboEnterKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' SelectedItem is the boxed EnterKeyBehavior value added by FillComboWithEnumValues and is
        ' converted back on assignment.
        m_Grid.EnterKeyBehavior = cboEnterKey.SelectedItem
    End Sub
    Private Sub cboTotalRowPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Grid.TotalRowPosition = cboTotalRowPosition.SelectedItem
    End Sub
    Private Sub cboScrollBars_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Grid.ScrollBars = cboScrollBars.SelectedItem
        ' Vertical lets columns fit the width; Both, Horizontal, None and Automatic switch
        ' auto-resize off. The cboAutoSize text is not updated to match.
        Select Case m_Grid.ScrollBars
            Case Janus.Windows.GridEX.ScrollBars.Both
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.Horizontal
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.None
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.Vertical
                SetAutoSize(True)
            Case Janus.Windows.GridEX.ScrollBars.Automatic
                SetAutoSize(False)
        End Select
    End Sub

    ''' <summary>
    ''' Wired with Handles, so it also fires when ReadGridProperties sets the selection.
    ''' </summary>
    Private Sub cboGridlines_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged
        m_Grid.GridLines = cboGridlines.SelectedItem
    End Sub
    Private Sub cboGridlineStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        m_Grid.GridLineStyle = cboGridlineStyle.SelectedItem

    End Sub
    ''' <summary>
    ''' Matches on the combo's text. Any text other than the three written by ReadGridProperties
    ''' leaves GroupTotals unchanged.
    ''' </summary>
    Private Sub cboGroupTotals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroupTotals.SelectedIndexChanged
        Select Case sender.text
            Case "Yes"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
            Case "No"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.Never
            Case "Only expanded"
                m_Grid.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroup
        End Select
    End Sub
    ''' <summary>
    ''' The advanced dialog receives the same grid instance, so its edits land on the grid directly.
    ''' Using disposes the dialog after it closes.
    ''' </summary>
    Private Sub uiBtnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdvanced.Click
        Try
            Using oFrmAdvancedStyles As New frmFormatStylesAdvanced
                oFrmAdvancedStyles.Grid = m_Grid
                oFrmAdvancedStyles.ShowDialog()
            End Using

        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")

        End Try
    End Sub
    Private Sub UiChkShowParentHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkShowParentHeaders.Checked = True Then
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub
    ''' <summary>
    ''' Acts only on the first child table, the same one ReadGridProperties read.
    ''' </summary>
    Private Sub UiChkShowChildHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkShowChildHeaders.Checked = True Then
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub
    Private Sub chkAllowRemoveColumns_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkAllowRemoveColumns.Checked = True Then
            m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub
    Private Sub UiChkRepeatParentHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkRepeatParentHeaders.Checked = True Then
            m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            m_Grid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub
    ''' <summary>
    ''' The text is upper-cased on both sides, so only the "No" entry turns auto-resize off. Any
    ''' other text, including an empty one, turns it on.
    ''' </summary>
    Private Sub cboAutoSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lValue As String = sender.text.ToString.ToUpper
        If lValue = "No - horizontal scroll ON".ToUpper Then
            SetAutoSize(False)
        Else
            SetAutoSize(True)
        End If
    End Sub
    ''' <summary>
    ''' Turning auto-resize off widens each visible root-table column by 5, for example from 100 to
    ''' 105, which gives the horizontal scrollbar room. Each off call adds another 5, and
    ''' child-table columns are untouched. Turning it on only sets the flag.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        If lStatus = False Then
            Grid.ColumnAutoResize = False

            Dim oCol As Janus.Windows.GridEX.GridEXColumn

            For Each oCol In Grid.RootTable.Columns
                If oCol.Visible = True Then
                    oCol.Width = oCol.Width + 5
                End If
            Next
        Else
            Grid.ColumnAutoResize = True
        End If
    End Sub

    ''' <summary>
    ''' sender is late-bound, so this relies on the sender exposing a Checked property.
    ''' </summary>
    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        IntAutoRefreshMinutes.Enabled = sender.checked
    End Sub
    ''' <summary>
    ''' The dialog opens on the grid's current row font, which changes only when the user confirms
    ''' with OK.
    ''' </summary>
    Private Sub btnGridBaseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridBaseFont.Click
        Try
            Dim oDlgFont As New System.Windows.Forms.FontDialog

            oDlgFont.Font = m_Grid.RowFormatStyle.Font

            If oDlgFont.ShowDialog() = DialogResult.OK Then
                m_Grid.RowFormatStyle.Font = oDlgFont.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnGridBaseFont_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on SelectedColorChanged despite its name. ReadGridProperties setting SelectedColor
    ''' therefore writes the same colour back to the grid.
    ''' </summary>
    Private Sub UiColorButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        m_Grid.RowFormatStyle.BackColor = UiColorButton1.SelectedColor
    End Sub

#End Region

#Region "PopulateAvailableGroupItems"
    ''' <summary>
    ''' Rebuilds both display combos from scratch. The entity checkbox captions are taken from
    ''' Preferences when it is present.
    ''' </summary>
    Private Sub PopulateEntities()
        Try
            Me.UiCboDisplayParent.Items.Clear()
            Me.UiCboDisplayChildren.Items.Clear()

            If Preferences Is Nothing = False Then
                Me.chkShowContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                Me.chkShowCompany.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                Me.chkShowGroup.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                Me.chkShowOpportunity.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            End If


            Dim lFoundContacts As Boolean = False
            Dim lFoundCompanies As Boolean = False
            Dim lFoundOpportunities As Boolean = False

            'add none
            UiCboDisplayParent.Items.Add(New Objects.ObjectNamed("", "(none)"))
            UiCboDisplayChildren.Items.Add(New Objects.ObjectNamed("", "(none)"))

            'add custom views
            Dim oDR As System.Data.DataRow
            ' Each CustomViews row is added to both combos in the same order, except the row whose
            ' Name equals EntityName case-insensitively. Nothing is added when EntityManager is
            ' Nothing.
            For Each oDR In oDSEntities.Tables("CustomViews").Rows
                If Not EntityManager Is Nothing Then
                    If Not oDR("Name").ToUpper = EntityName.ToUpper Then
                        UiCboDisplayParent.Items.Add(New Objects.ObjectNamed(oDR("Name"), oDR("DisplayName")))
                        UiCboDisplayChildren.Items.Add(New Objects.ObjectNamed(oDR("Name"), oDR("DisplayName")))
                    End If
                End If
            Next


            'set display
            UiCboDisplayParent.DisplayMember = "Name"
            ' Both combos show each item's Name property.
            UiCboDisplayParent.DataMember = "Value"

            UiCboDisplayChildren.DisplayMember = "Name"
            UiCboDisplayChildren.DataMember = "Value"

            'set active item - children
            If Not GridEx.RootTable.Tag Is Nothing Then
                Dim lCounter As Integer = 0
                ' The counter walks the parent combo but selects in the children combo, which is
                ' valid because both were filled identically. An empty suffix would match "(none)"
                ' and is skipped by the inner check. chkShowChild's handler is not yet attached,
                ' so checking it here does not fire it.
                For Each Item As Janus.Windows.EditControls.UIComboBoxItem In UiCboDisplayParent.Items
                    If CType(Item.Value, Objects.ObjectNamed).Value = GridEx.RootTable.Tag.ToString.Substring(GridEx.RootTable.Tag.ToString.IndexOf("|") + 1) Then
                        If GridEx.RootTable.Tag.ToString.Substring(GridEx.RootTable.Tag.ToString.IndexOf("|") + 1) <> String.Empty Then
                            Me.UiCboDisplayChildren.SelectedIndex = lCounter
                            Me.UiCboDisplayChildren.Enabled = True
                            Me.chkShowChild.Checked = True
                            Exit For
                        End If
                    End If
                    lCounter = lCounter + 1
                Next
            End If


        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub
#End Region

#Region "Properties"
    Private mAvailableFields As New ArrayList
    Private mVisibleFields As New ArrayList

#End Region



#Region "Properties - Serialize and deserialise"

    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Auto-property initialised with a new instance for each form.
    ''' </summary>
    Public Property AssemblyInfo As New AssemblyInfo
    Private _SQLMode As Boolean = False



#End Region

#Region "START"
    ''' <summary>
    ''' The order matters: the entity combos are populated before the checkbox handlers are
    ''' attached, the enum combos are filled before Grid is assigned, and the Grid assignment comes
    ''' last so ReadGridProperties can select the filled items.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                                     ByVal HostFramework As ActFramework, _
                                     ByVal Gridex As Janus.Windows.GridEX.GridEX, _
                                     ByVal HostDatabasesType As Object, _
                                     ByVal EntityName As String, _
                                     ByVal EntityManager As Object, _
                                     ByVal oDSSubItems As DataSet, _
                                     ByVal oDSEntities As DataSet, _
                                     ByVal Preferences As Object)

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Me.HostDatabasesType = HostDatabasesType
        Me.GridEx = Gridex
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.oDSSubItems = oDSSubItems
        Me.oDSEntities = oDSEntities
        Me.Preferences = Preferences

        Me.Text = Me.EntityName & " columns layout"

        'Set Selector to only this table

        Select Case Me.HostDatabasesType
            Case Classes.ACTData.ACTTableName.Contact
                Me.chkShowContact.Checked = True
                Me.chkShowContact.Enabled = False
                Me.pnlSelectors.Visible = False
            Case Classes.ACTData.ACTTableName.ContactUDF
                Me.pnlSelectors.Enabled = False
                Me.chkShowContact.Checked = True
                Me.chkShowContact.Enabled = False
                Me.pnlSelectors.Visible = True
            Case Classes.ACTData.ACTTableName.Company
                Me.chkShowCompany.Checked = True
                Me.chkShowCompany.Enabled = False
                Me.pnlSelectors.Visible = False
            Case Classes.ACTData.ACTTableName.Group
                Me.chkShowGroup.Checked = True
                Me.chkShowGroup.Enabled = False
                Me.pnlSelectors.Visible = False
            Case Classes.ACTData.ACTTableName.Opportunity
                Me.chkShowOpportunity.Checked = True
                Me.chkShowOpportunity.Enabled = False
                Me.pnlSelectors.Visible = False
            Case Classes.ACTData.ACTTableName.CompanyUDF
                Me.pnlSelectors.Visible = True
            Case Classes.ACTData.ACTTableName.GroupUDF
                Me.pnlSelectors.Visible = True
            Case Classes.ACTData.ACTTableName.History
                Me.pnlSelectors.Visible = False
            Case Classes.ACTData.ACTTableName.SubItem
                Me.pnlSelectors.Visible = True
                Dim lFoundContacts, lFoundCompanies, lFoundGroups, lFoundOpportunities As Boolean
                ' ParentEntity is read as bit flags: 1 contact, 2 group, 4 company, 8 opportunity.
                ' For example, 5 (1+4) enables Contact and Company and disables Group and
                ' Opportunity.
                lFoundContacts = ((Me.EntityManager.ManagedEntity.ParentEntity And 1) = 1)
                lFoundCompanies = ((Me.EntityManager.ManagedEntity.ParentEntity And 4) = 4)
                lFoundGroups = ((Me.EntityManager.ManagedEntity.ParentEntity And 2) = 2)
                lFoundOpportunities = ((Me.EntityManager.ManagedEntity.ParentEntity And 8) = 8)

                Me.chkShowContact.Enabled = lFoundContacts
                Me.chkShowCompany.Enabled = lFoundCompanies
                Me.chkShowGroup.Enabled = lFoundGroups
                Me.chkShowOpportunity.Enabled = lFoundOpportunities
            Case Else
                Throw New Exception("Customize Columns Error: DatabasesType is not supported. Type=" & Me.HostDatabasesType.ToString)
        End Select

        'proceed
        Try
            PopulateEntities()
        Catch ex As Exception
            LogError.Write(ex, "PopulateEntities")
        End Try

        Try
            PopulateListsSQL()
        Catch ex As Exception
            LogError.Write(ex, "PopulateListsSQL")
        End Try


        'link events
        AddHandler chkShowSystemFields.CheckedChanged, AddressOf chkShowSystemFields_CheckedChanged
        AddHandler chkShowTableNames.CheckedChanged, AddressOf chkShowTableNames_CheckedChanged
        AddHandler chkShowContact.CheckedChanged, AddressOf chkShowContact_CheckedChanged
        AddHandler chkShowCompany.CheckedChanged, AddressOf chkShowCompany_CheckedChanged
        AddHandler chkShowGroup.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
        AddHandler chkShowOpportunity.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
        AddHandler chkShowParent.CheckedChanged, AddressOf chkShowParent_CheckedChanged
        AddHandler chkShowChild.CheckedChanged, AddressOf chkShowChild_CheckedChanged


        'add values to controls
        FillComboWithEnumValues(cboTotalRowPosition, GetType(Janus.Windows.GridEX.TotalRowPosition))
        FillComboWithEnumValues(cboEnterKey, GetType(Janus.Windows.GridEX.EnterKeyBehavior))
        FillComboWithEnumValues(cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
        FillComboWithEnumValues(cboGridlines, GetType(Janus.Windows.GridEX.GridLines))
        FillComboWithEnumValues(cboGridlineStyle, GetType(Janus.Windows.GridEX.GridLineStyle))


        'set values
        Me.Grid = Gridex

    End Sub

#End Region

End Class
