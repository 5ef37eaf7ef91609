' A picker dialog that lets the user choose records of one kind (contacts, companies, groups,
' opportunities or one custom sub-entity) from an embedded list view. In single mode a
' double-click or the OK path assigns the matching Selected…List property, and that setter closes
' the form with OK. In multiple mode, double-clicks and the add buttons push boxed Guids into
' arySelectedIDs. RefreshSelected then re-fetches those records and assigns the list property,
' whose setter refills dtSelected, the table bound to the right-hand grid. Two preference keys
' keep the remember-filter flag and the select-from index between runs.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common

Imports Act.Framework.CustomEntities

Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Conditions
Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.DirectoryStructure
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.ACTData

Imports Gallanex.Common.GridEx

Imports Janus.Windows.GridEX

Public Class frmEntityPicker

#Region " Variables "


  ''' <summary>
  ''' Held as Object; the constructor only compares its runtime type name and otherwise hands it on
  ''' to the embedded list view.
  ''' </summary>
  Private HostApplication As Object
  Private HostFramework As ActFramework
  ''' <summary>
  ''' Left Nothing by a caller, it is replaced in the constructor by a store built from the user's
  ''' documents folder and the framework's workgroup path.
  ''' </summary>
  Private PreferencesDIT As Preferences_Impact = Nothing
  Private HostApplicationType As Utilities.GallanexEnumorators.HostApplicationType
  Private ACTTableName As ACTTableName
  ''' <summary>
  ''' Forms the key of the ID column read from list rows. For example, with "Contact" the key is
  ''' "Contact ContactID". It also names the list layout, for example "PickList_CONTACT".
  ''' </summary>
  Private EntityName As String


#End Region

#Region " Properties "

  ''' <summary>
  ''' Fixed at construction. It decides whether the list setters close the dialog or fill the
  ''' selected grid, and whether the getters may fall back to the list's current row.
  ''' </summary>
  Private SelectMultiples As Boolean

  Public ReadOnly Property SelectFrom() As Integer
    Get
      ' Reads straight from the combo; the constructor sets it to 0 or 1 from the stored
      ' preference before the change handler is attached.
      Return Me.cboSelectFrom.SelectedIndex
    End Get
  End Property

  Private _ContactList As Act.Framework.Contacts.ContactList = Nothing
  Public Property SelectedContactList() As Act.Framework.Contacts.ContactList
    Get
      ' In multiple mode only what the setter stored is returned, which is Nothing until something
      ' has been added.
      If SelectMultiples Then
        Return _ContactList
      Else
        ' With nothing assigned in single mode, the current list row is used if it is a record;
        ' otherwise the first row is used, and Nothing is returned when the list is empty.
        If _ContactList Is Nothing Then
          If usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.RowType = RowType.Record Then
            ' The row's Guid is wrapped in a one-element array so the same by-IDs fetch used for
            ' many records serves one.
            Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
          Else
            If usrViewGenericAll.usrGridExGeneric.GridEX.RowCount > 0 Then
              Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow(0).DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
            Else
              Return Nothing
            End If
          End If
        Else
          Return _ContactList
        End If
      End If
    End Get
    Set(ByVal Value As Act.Framework.Contacts.ContactList)
      _ContactList = Value
      ' In single mode, assigning a list is the act of choosing, so the form ends with OK straight
      ' away; this is how a double-click finishes the dialog.
      If SelectMultiples = False Then
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      Else
        If Not _ContactList Is Nothing Then
          ' The ID list is rebuilt from the fetched records, so any ID the fetch did not return
          ' drops out of the selection.
          arySelectedIDs.Clear()
          For Each Contact As Act.Framework.Contacts.Contact In _ContactList
            arySelectedIDs.Add(Contact.Id)
          Next
          ' Rows are appended, not replaced; RefreshSelected clears dtSelected before assigning so
          ' the grid holds each record once.
          For Each Contact As Act.Framework.Contacts.Contact In _ContactList
            Dim r As DataRow
            r = dtSelected.NewRow
            r.Item("ID") = Contact.ID
            ' The "CONTACT " prefix and the shared rich text box are passed to the row-filling
            ' helper along with the new row.
            Gallanex.Common.Classes.Contacts.PopulateContactDataRow(HostFramework, Contact, r, "CONTACT ", RtfTextBox)
            dtSelected.Rows.Add(r)
          Next
        End If
      End If
    End Set
  End Property

  Private _CompanyList As Act.Framework.Companies.CompanyList = Nothing
  Public Property SelectedCompanyList() As Act.Framework.Companies.CompanyList
    Get
      If SelectMultiples Then
        Return _CompanyList
      Else
        ' Same fallback as the contact getter: current record row, else row 0, else Nothing, each
        ' turned into a one-item list by ID.
        If _CompanyList Is Nothing Then
          If usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.RowType = RowType.Record Then
            Return Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
          Else
            If usrViewGenericAll.usrGridExGeneric.GridEX.RowCount > 0 Then
              Return Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow(0).DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
            Else
              Return Nothing
            End If
          End If
        Else
          Return _CompanyList
        End If
      End If
    End Get
    Set(ByVal Value As Act.Framework.Companies.CompanyList)
      _CompanyList = Value
      ' As with contacts, the single-mode assignment closes the dialog with OK.
      If SelectMultiples = False Then
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      Else
        If Not _CompanyList Is Nothing Then
          ' The selected IDs and then the selected table rows are rebuilt from the fetched
          ' companies, in that order.
          arySelectedIDs.Clear()
          For Each Company As Act.Framework.Companies.Company In _CompanyList
            arySelectedIDs.Add(Company.Id)
          Next
          For Each Company As Act.Framework.Companies.Company In _CompanyList
            Dim r As DataRow
            r = dtSelected.NewRow
            r.Item("ID") = Company.ID
            Gallanex.Common.Classes.Companies.PopulateCompanyDataRow(HostFramework, Company, r, "COMPANY ", RtfTextBox)
            dtSelected.Rows.Add(r)
          Next
        End If
      End If
    End Set
  End Property

  Private _GroupList As Act.Framework.Groups.GroupList = Nothing
  Public Property SelectedGroupList() As Act.Framework.Groups.GroupList
    Get
      If SelectMultiples Then
        Return _GroupList
      Else
        ' Same current-row, first-row, Nothing fallback as the other getters, applied to groups.
        If _GroupList Is Nothing Then
          If usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.RowType = RowType.Record Then
            Return Gallanex.Common.Classes.Groups.GetGroupListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
          Else
            If usrViewGenericAll.usrGridExGeneric.GridEX.RowCount > 0 Then
              Return Gallanex.Common.Classes.Groups.GetGroupListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow(0).DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
            Else
              Return Nothing
            End If
          End If
        Else
          Return _GroupList
        End If
      End If
    End Get
    Set(ByVal Value As Act.Framework.Groups.GroupList)
      _GroupList = Value
      ' Assigning in single mode ends the dialog; in multiple mode it repopulates the selection
      ' from the group list.
      If SelectMultiples = False Then
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      Else
        If Not _GroupList Is Nothing Then
          arySelectedIDs.Clear()
          For Each Group As Act.Framework.Groups.Group In _GroupList
            arySelectedIDs.Add(Group.Id)
          Next
          For Each Group As Act.Framework.Groups.Group In _GroupList
            Dim r As DataRow
            r = dtSelected.NewRow
            r.Item("ID") = Group.ID
            Gallanex.Common.Classes.Groups.PopulateGroupDataRow(HostFramework, Group, r, "GROUP ", RtfTextBox)
            dtSelected.Rows.Add(r)
          Next
        End If
      End If
    End Set
  End Property

  Private _OpportunityList As Act.Framework.Opportunities.OpportunityList = Nothing
  Public Property SelectedOpportunityList() As Act.Framework.Opportunities.OpportunityList
    Get
      If SelectMultiples Then
        Return _OpportunityList
      Else
        ' Same single-mode fallback, resolving the grid row's Guid through the opportunity by-IDs
        ' helper.
        If _OpportunityList Is Nothing Then
          If usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.RowType = RowType.Record Then
            Return Gallanex.Common.Classes.Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
          Else
            If usrViewGenericAll.usrGridExGeneric.GridEX.RowCount > 0 Then
              Return Gallanex.Common.Classes.Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow(0).DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
            Else
              Return Nothing
            End If
          End If
        Else
          Return _OpportunityList
        End If
      End If
    End Get
    Set(ByVal Value As Act.Framework.Opportunities.OpportunityList)
      _OpportunityList = Value
      ' Single mode closes with OK; multiple mode resyncs arySelectedIDs and appends one row per
      ' opportunity.
      If SelectMultiples = False Then
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      Else
        If Not _OpportunityList Is Nothing Then
          arySelectedIDs.Clear()
          For Each Opportunity As Act.Framework.Opportunities.Opportunity In _OpportunityList
            arySelectedIDs.Add(Opportunity.Id)
          Next
          For Each Opportunity As Act.Framework.Opportunities.Opportunity In _OpportunityList
            Dim r As DataRow
            r = dtSelected.NewRow
            r.Item("ID") = Opportunity.ID
            Gallanex.Common.Classes.Opportunities.PopulateOpportunityDataRow(HostFramework, Opportunity, r, "OPPORTUNITY ", RtfTextBox)
            dtSelected.Rows.Add(r)
          Next
        End If
      End If
    End Set
  End Property

  Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
  Public Property SelectedEntityList() As CustomEntityList(Of CustomSubEntityGallanex)
    Get
      If SelectMultiples Then
        Return _EntityList
      Else
        ' For custom entities the fetch also needs EntityName to find the right entity type.
        If _EntityList Is Nothing Then
          If usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.RowType = RowType.Record Then
            Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow.DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
          Else
            If usrViewGenericAll.usrGridExGeneric.GridEX.RowCount > 0 Then
              Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, New Guid() {CType(usrViewGenericAll.usrGridExGeneric.GridEX.GetRow(0).DataRow(Me.EntityName & " " & Me.EntityName & "ID"), Guid)})
            Else
              Return Nothing
            End If
          End If
        Else
          Return _EntityList
        End If
      End If
    End Get
    Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
      _EntityList = Value
      ' Same close-or-fill choice as the other list setters.
      If SelectMultiples = False Then
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      Else
        If Not _EntityList Is Nothing Then
          arySelectedIDs.Clear()
          For Each Entity As CustomSubEntityGallanex In _EntityList
            arySelectedIDs.Add(Entity.Id)
          Next
          For Each Entity As CustomSubEntityGallanex In _EntityList
            Dim r As DataRow
            r = dtSelected.NewRow
            r.Item("ID") = Entity.ID
            ' The column prefix comes from the entity name, for example "Project" gives "PROJECT
            ' ".
            Gallanex.Common.Classes.CustomSubEntity.PopulateCustomSubEntityDataRow(HostFramework, Entity, r, EntityName.ToUpper & " ", RtfTextBox)
            dtSelected.Rows.Add(r)
          Next
        End If
      End If
    End Set
  End Property

#End Region

#Region " Sub New "

  ''' <summary>
  ''' The embedded list that the user picks from; cleanupMemory disposes it and sets it to Nothing.
  ''' </summary>
  Private usrViewGenericAll As usrViewGeneric
  ''' <summary>
  ''' These two flags track whether the query and filter panels are shown; both start False to match
  ''' the hidden state set in the constructor.
  ''' </summary>
  Private _isVisibleQuery As Boolean = False
  Private _isVisiblePanel As Boolean = False

  Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework,
                 ByVal ACTTableName As ACTTableName, ByVal EntityName As String,
                 ByVal PreferencesDIT As Preferences_Impact, ByVal SelectMultiples As Boolean,
                 ByVal HostApplicationType As Utilities.GallanexEnumorators.HostApplicationType
                 )

    InitializeComponent()

    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.ACTTableName = ACTTableName
    Me.PreferencesDIT = PreferencesDIT
    Me.EntityName = EntityName
    Me.SelectMultiples = SelectMultiples
    Me.HostApplicationType = HostApplicationType
    ' Under that host type the query and panel toggle buttons are hidden, so the list stays in its
    ' plain picker form.
    If HostApplication.GetType.FullName = "Gallanex.UI.HostApplication" Then
      Me.uibtnShowQuery.Visible = False
      Me.uibtnShowPanels.Visible = False
    End If
    If Me.PreferencesDIT Is Nothing Then
      Me.PreferencesDIT = New Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
    End If
    Try
      ' The flag is stored as "TRUE" or "FALSE" by chkRememberFilters_CheckedChanged, so only an
      ' exact "TRUE" ticks the box.
      If Me.PreferencesDIT.GetValue("frmEntityPicker.RememberLastFilter") = "TRUE" Then
        Me.chkRememberFilters.Checked = True
      End If
      ' Any stored value other than "1", including a missing one, selects index 0.
      If Me.PreferencesDIT.GetValue("frmEntityPicker.SelectFrom.Index") = "1" Then
        Me.cboSelectFrom.SelectedIndex = 1
      Else
        Me.cboSelectFrom.SelectedIndex = 0
      End If

      ' Attached only after the initial index is set, so restoring it does not write the
      ' preference back or refresh a list that does not exist yet.
      AddHandler Me.cboSelectFrom.SelectedIndexChanged, AddressOf cboSelectFrom_SelectedIndexChanged

      ' The list is built in pick-list, single-tab mode, and its layout is kept under a name
      ' unique to the entity.
      Me.usrViewGenericAll = New usrViewGeneric(
                                Me.HostApplication,
                                Me.HostFramework,
                                Nothing,
                                GallanexEnumorators.EntityViewMode.PickList,
                                GallanexEnumorators.EntityTabMode.SingleTab,
                                GallanexEnumorators.ComponentStyle.AllInformation,
                                Me.ACTTableName,
                                Me.EntityName,
                                Me.PreferencesDIT,
                                True, String.Empty, String.Empty,
                                "PickList_" & Me.EntityName.ToUpper,
                                Me.HostApplicationType
                                )
      ' Docked into the left split panel, with filter panels and query hidden to match the two
      ' toggle flags, and then loaded with RefreshList(True).
      Me.SplitContainer1.Panel1.Controls.Add(Me.usrViewGenericAll)
      Me.usrViewGenericAll.Dock = DockStyle.Fill
      Me.usrViewGenericAll.ShowFilterPanels(False)
      Me.usrViewGenericAll.ShowQuery(False)
      Me.usrViewGenericAll.BringToFront()
      Me.usrViewGenericAll.RefreshList(True)
      ' The event is shared by every list view, so this form hears double-clicks from any instance
      ' until the handler is removed.
      AddHandler usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
    Catch Ex As Exception
      LogError.Write(Ex, "New: usrViewGenericAll")
    End Try

    Try
      ' In multiple mode the right-hand grid is shaped like the list grid, so the selection shows
      ' the same columns and sort.
      If SelectMultiples Then
        Me.uiBtnAdd.Visible = True
        Me.uiBtnAddAll.Visible = True
        Me.uiBtnRemove.Visible = True
        Me.uiBtnRemoveAll.Visible = True

        Dim colCount As Integer
        ' Columns are walked by display position, so the selected grid keeps the user's column
        ' order; hidden columns are skipped.
        For colCount = 0 To Me.usrViewGenericAll.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
          With Me.usrViewGenericAll.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(colCount)
            If .Visible Then
              ' We need to add columns to the selected gridex otherwise we don't get the correct layout and definately not sort order
              Dim column As New Janus.Windows.GridEX.GridEXColumn
              column.Caption = .Caption
              column.DataMember = .DataMember
              column.Key = .Key
              column.BoundMode = ColumnBoundMode.Unbound
              column.DataTypeCode = .DataTypeCode
              column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
              Me.GridEXSelected.RootTable.Columns.Add(column)
            End If
          End With
        Next

        ' The list's first sort key is copied when there is one; otherwise, or with no sort keys
        ' at all, the selected grid sorts descending on its first column.
        If Not Me.usrViewGenericAll.usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing Then
          Me.GridEXSelected.RootTable.SortKeys.Clear()
          If Me.usrViewGenericAll.usrGridExGeneric.GridEX.RootTable.SortKeys.Count > 0 Then
            Me.GridEXSelected.RootTable.SortKeys.Add(Me.usrViewGenericAll.usrGridExGeneric.GridEX.RootTable.SortKeys(0).Column.Key, Me.usrViewGenericAll.usrGridExGeneric.GridEX.RootTable.SortKeys(0).SortOrder)
          Else
            Dim KeySort As New GridEXSortKey
            KeySort.Column = Me.GridEXSelected.RootTable.Columns.Item(0)
            KeySort.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
            Me.GridEXSelected.RootTable.SortKeys.Add(KeySort)
          End If
          Me.GridEXSelected.Refresh()
        Else
          Dim KeySort As New GridEXSortKey
          KeySort.Column = Me.GridEXSelected.RootTable.Columns.Item(0)
          KeySort.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
          Me.GridEXSelected.RootTable.SortKeys.Add(KeySort)
        End If

        ' dtSelected gets an ID column followed by one column per copied grid column, and only
        ' then is it bound, so the binding finds matching members.
        Me.AddDataColumnsFromGridex(dtSelected, Me.GridEXSelected, True)
        GridExFunctions.GridExSetDefaultStyle(GridEXSelected)
        Me.GridEXSelected.SetDataBinding(dtSelected, "")
      Else
        Me.uiBtnAdd.Visible = False
        Me.uiBtnAddAll.Visible = False
        Me.uiBtnRemove.Visible = False
        Me.uiBtnRemoveAll.Visible = False
        ' In single mode the selection pane is collapsed and its buttons hidden, leaving only the
        ' list.
        Me.SplitContainer1.Panel2Collapsed = True
      End If
    Catch ex As Exception
      LogError.Write(ex, "New:DuplicateLayouts")
    End Try


  End Sub

  Private ApplicationMode As GallanexEnumorators.ApplicationMode

  ' Shown when the pick attaches to the record (TrackActivityIntoProject reads it: unticked, it
  ' turns activity tracking off for the database). No folder's designer holds it; it sits beside
  ' "Remember Filters".
  Public chkAttachToRecord As New System.Windows.Forms.CheckBox

  ''' <summary>
  ''' The picker as above, for the callers that also pass whether the pick attaches to the record
  ''' and the application mode (kept, as the other pickers keep it). Attaching shows the hidden
  ''' Unattach button, which ends the dialog with Abort, and the attach-to-record box.
  ''' </summary>
  Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework,
                 ByVal ACTTableName As ACTTableName, ByVal EntityName As String,
                 ByVal PreferencesDIT As Preferences_Impact, ByVal SelectMultiples As Boolean,
                 ByVal HostApplicationType As Utilities.GallanexEnumorators.HostApplicationType,
                 ByVal AttachToRecord As Boolean, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)
    ' The full setup runs first, so the controls touched below already exist.
    Me.New(HostApplication, HostFramework, ACTTableName, EntityName, PreferencesDIT, SelectMultiples, HostApplicationType)
    Me.ApplicationMode = ApplicationMode
    ' The Unattach button and the attach-to-record box appear only when the caller asks for
    ' attaching.
    Me.ubBtnUnAttach.Visible = AttachToRecord
    Me.chkAttachToRecord.AutoSize = True
    Me.chkAttachToRecord.Checked = True
    Me.chkAttachToRecord.Location = New System.Drawing.Point(400, 14)
    Me.chkAttachToRecord.Name = "chkAttachToRecord"
    Me.chkAttachToRecord.Text = "Attach to record"
    Me.chkAttachToRecord.Visible = AttachToRecord
    ' The box is created in code and added to Panel1 at a fixed position.
    Me.Panel1.Controls.Add(Me.chkAttachToRecord)
  End Sub

  ''' <summary>
  ''' Called once the caller has read the selection: detaches the form from usrViewGeneric's
  ''' shared double-click event (which would keep it alive) and frees the list view.
  ''' </summary>
  Public Sub cleanupMemory()
    Try
      ' Removing the handler from the shared event stops a disposed form from being kept alive or
      ' called.
      RemoveHandler usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
      If Me.usrViewGenericAll IsNot Nothing Then
        Me.usrViewGenericAll.Dispose()
        Me.usrViewGenericAll = Nothing
      End If
    Catch Ex As Exception
      LogError.Write(Ex, "cleanupMemory")
    End Try
  End Sub


#End Region

#Region " Subs / Functions "

  Private Sub MyBase_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    Try
      ' Reapplied on each activation so the list's filter row shows the prompt text and the find
      ' panel stays hidden.
      Me.usrViewGenericAll.usrGridExGeneric.GridEX.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowInputControlNullText) = "Click to enter lookup filter"
      Me.usrViewGenericAll.usrGridExGeneric.uiPanelFindVisibleMode = False
      Me.usrViewGenericAll.Focus()
    Catch Ex As Exception
    End Try

  End Sub

  Private Sub MyBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    ' Closing also removes the shared handler, so a form that is closed but not cleaned up stops
    ' reacting to double-clicks.
    RemoveHandler usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
  End Sub

  Private Sub MyBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
    Catch Ex As Exception
      LogError.Write(Ex, "MyBase_Load")
    End Try
  End Sub

  Private Sub usrViewGeneric_EventDoubleClicked(ByVal sender As Object, ByVal e As CustomDoubleClickEventArgs)
    Try
      ' Once OK is set the form is already closing, so later double-clicks, possibly from other
      ' list views, are ignored.
      If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then Exit Sub
      Select Case Me.ACTTableName
        Case ACTTableName.Contact
          If Not e.Contact Is Nothing Then
            ' An ID already in the selection is ignored, so the same record cannot be added twice
            ' by double-clicking.
            If arySelectedIDs.IndexOf(e.Contact.ID) = -1 Then
              If SelectMultiples = False Then
                ' Assigning the one-item list runs the setter, which closes the dialog with OK.
                Me.SelectedContactList = Me.HostFramework.Contacts.GetContactAsContactList(e.Contact)
              Else
                arySelectedIDs.Add(e.Contact.ID)
                ' Passing the new ID lets RefreshSelected move the cursor to the newly added row
                ' after the rebuild.
                RefreshSelected(e.Contact.ID)
              End If
            End If
          End If
        Case ACTTableName.Company
          If Not e.Company Is Nothing Then
            If arySelectedIDs.IndexOf(e.Company.ID) = -1 Then
              If SelectMultiples = False Then
                Me.SelectedCompanyList = Me.HostFramework.Companies.GetCompanyAsCompanyList(e.Company)
              Else
                arySelectedIDs.Add(e.Company.ID)
                RefreshSelected(e.Company.ID)
              End If
            End If
          End If
        Case ACTTableName.Group
          If Not e.Group Is Nothing Then
            If arySelectedIDs.IndexOf(e.Group.ID) = -1 Then
              If SelectMultiples = False Then
                Me.SelectedGroupList = Me.HostFramework.Groups.GetGroupAsGroupList(e.Group)
              Else
                arySelectedIDs.Add(e.Group.ID)
                RefreshSelected(e.Group.ID)
              End If
            End If
          End If
        Case ACTTableName.Opportunity
          If Not e.Opportunity Is Nothing Then
            If arySelectedIDs.IndexOf(e.Opportunity.ID) = -1 Then
              If SelectMultiples = False Then
                Me.SelectedOpportunityList = Me.HostFramework.Opportunities.GetOpportunityAsOpportunityList(e.Opportunity)
              Else
                arySelectedIDs.Add(e.Opportunity.ID)
                RefreshSelected(e.Opportunity.ID)
              End If
            End If
          End If
        Case ACTTableName.CustomEntity
          If Not e.EntityItem Is Nothing Then
            If arySelectedIDs.IndexOf(e.EntityItem.ID) = -1 Then
              If SelectMultiples = False Then
                Me.SelectedEntityList = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityAsCustomEntityList(e.EntityItem, Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Me.EntityName))
              Else
                arySelectedIDs.Add(e.EntityItem.ID)
                RefreshSelected(e.EntityItem.ID)
              End If
            End If
          End If
      End Select
    Catch Ex As Exception
      LogError.Write(Ex, "usrViewGeneric_EventDoubleClicked")
    End Try
  End Sub

  Private Sub RefreshSelected(ByVal SelectedGuid As Guid)
    Try
      Dim existingIndex As Integer = -1
      ' A Guid parameter given Nothing is Guid.Empty; removal and bulk paths pass it so the cursor
      ' stays at its current position instead of searching for an ID.
      If SelectedGuid = Nothing Then
        existingIndex = Me.GridEXSelected.Row
      End If
      ' The array is sized Count-1, so an empty selection gives a zero-length array and the fetch
      ' returns no records.
      Dim arySelectedIDs_Guids(Me.arySelectedIDs.Count - 1) As Guid
      Dim intIndex As Integer = 0
      For Each myID As Object In Me.arySelectedIDs
        arySelectedIDs_Guids(intIndex) = CType(myID, Guid)
        intIndex += 1
      Next
      ' Cleared here because the list setters only append rows.
      Me.dtSelected.Rows.Clear()
      Select Case Me.ACTTableName
        Case ACTTableName.Contact
          ' Assigning through the property, not the field, runs the setter that rebuilds
          ' arySelectedIDs and dtSelected.
          SelectedContactList = Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, arySelectedIDs_Guids)
        Case ACTTableName.Company
          SelectedCompanyList = Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, arySelectedIDs_Guids)
        Case ACTTableName.Group
          SelectedGroupList = Gallanex.Common.Classes.Groups.GetGroupListByIDs(HostFramework, Nothing, arySelectedIDs_Guids)
        Case ACTTableName.Opportunity
          SelectedOpportunityList = Gallanex.Common.Classes.Opportunities.GetOpportunityListByGuids(HostFramework, arySelectedIDs_Guids)
        Case ACTTableName.CustomEntity
          SelectedEntityList = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, arySelectedIDs_Guids)
      End Select
      If SelectMultiples = True Then
        If existingIndex = -1 Then
          ' Finds the row whose ID equals the new Guid; rows are read from the grid, so sorting
          ' does not matter.
          For rowind As Integer = 0 To Me.GridEXSelected.RowCount - 1
            If CType(Me.GridEXSelected.GetRow(rowind).DataRow.row("ID"), Guid) = SelectedGuid Then
              existingIndex = rowind
              Exit For
            End If
          Next
        End If
        ' Keeps the cursor in range after a removal. For example, with 5 rows and the cursor on
        ' index 4, removing one leaves 4 rows, so 4 is past the end and the cursor moves to index
        ' 3.
        If existingIndex <= Me.GridEXSelected.RowCount - 1 Then
          Me.GridEXSelected.Row = existingIndex
        Else
          If Not Me.GridEXSelected.RowCount = 0 Then
            Me.GridEXSelected.Row = Me.GridEXSelected.RowCount - 1
          End If
        End If
      End If
    Catch Ex As Exception
      LogError.Write(Ex, "RefreshSelected")
    End Try
  End Sub

  ''' <summary>
  ''' Builds one DataTable column per visible grid column, named by its DataMember, so dtSelected
  ''' matches the layout copied into GridEXSelected.
  ''' </summary>
  Private Sub AddDataColumnsFromGridex(ByVal dt As System.Data.DataTable, ByVal mGridex As Janus.Windows.GridEX.GridEX, ByVal AddIDColumn As Boolean)
    Try
      Dim col As System.Data.DataColumn = Nothing
      ' We need to add columns to the selected gridex otherwise we don't get the correct layout and definately not sort order
      If AddIDColumn Then
        ' The ID column is typed Object so it can hold the boxed Guids that RefreshSelected reads
        ' back.
        col = New System.Data.DataColumn("ID", GetType(Object))
        dt.Columns.Add(col)
      End If
      Dim intColm As Integer
      For intColm = 0 To mGridex.RootTable.Columns.Count - 1
        Dim column As Janus.Windows.GridEX.GridEXColumn = mGridex.RootTable.Columns.GetColumnInPosition(intColm)
        If column.Visible Then
          col = New System.Data.DataColumn(column.DataMember)
          ' Maps the grid's type code to a column type. All signed and unsigned integer codes
          ' become Int32, Empty becomes String, and Char leaves the column at its default type.
          Select Case column.DataTypeCode
            Case TypeCode.Boolean
              col.DataType = GetType(System.Decimal)
            Case TypeCode.Char
            Case TypeCode.Byte
              col.DataType = GetType(System.Byte)
            Case TypeCode.DateTime
              col.DataType = GetType(DateTime)
            Case TypeCode.DBNull
              col.DataType = GetType(DBNull)
            Case TypeCode.Decimal
              col.DataType = GetType(System.Decimal)
            Case TypeCode.Double
              col.DataType = GetType(System.Double)
            Case TypeCode.Empty
              col.DataType = GetType(System.String)
            Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64
              col.DataType = GetType(System.Int32)
            Case TypeCode.Object
              col.DataType = GetType(System.Object)
            Case TypeCode.SByte
              col.DataType = GetType(System.SByte)
            Case TypeCode.Single
              col.DataType = GetType(System.Single)
            Case TypeCode.String
              col.DataType = GetType(System.String)
            Case TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64
              col.DataType = GetType(System.Int32)
          End Select
          dt.Columns.Add(col)
        End If
      Next
    Catch Ex As Exception
      LogError.Write(Ex, "AddDataColumnsFromGridex")
    End Try
  End Sub

  ''' <summary>
  ''' Holds the chosen IDs as boxed Guids; it is the source from which dtSelected is rebuilt each
  ''' time.
  ''' </summary>
  Private arySelectedIDs As New ArrayList
  ''' <summary>
  ''' Backs GridEXSelected; its rows come only from the list setters.
  ''' </summary>
  Private dtSelected As New System.Data.DataTable
  ''' <summary>
  ''' Passed to each row-filling helper.
  ''' </summary>
  Private RtfTextBox As New RichTextBox

  Private Sub GridEXSelected_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEXSelected.DoubleClick
    ' Double-clicking a selected row removes it, just as the Remove button does.
    RemoveSelected()
  End Sub

  Private Sub GridEXSelected_DeletingRecord(ByVal sender As Object, ByVal e As RowActionCancelEventArgs) Handles GridEXSelected.DeletingRecord
    ' Removes the first matching boxed Guid from arySelectedIDs, then rebuilds the grid from what
    ' is left. The grid's own delete is cancelled because the rebuild already dropped the row.
    Me.arySelectedIDs.Remove(Me.GridEXSelected.GetRow.DataRow.row("ID"))
    RefreshSelected(Nothing)
    e.Cancel = True
  End Sub

  Private Sub RemoveSelected()
    Try
      ' ArrayList.Remove compares the boxed Guid by value and removes only its first match.
      Me.arySelectedIDs.Remove(Me.GridEXSelected.GetRow.DataRow.row("ID"))
      ' The grid row is deleted before the rebuild, and then RefreshSelected(Nothing) rebuilds
      ' dtSelected from the shortened ID list.
      Me.GridEXSelected.Delete()
      RefreshSelected(Nothing)
    Catch ex As Exception
      LogError.Write(ex, "RemoveSelected")
    End Try
  End Sub

#End Region

#Region " Buttons "

  Private Sub uibtnShowPanels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnShowPanels.Click
    ' Flips the flag and the button caption together, then applies the new state to the list.
    If _isVisiblePanel = True Then
      _isVisiblePanel = False
      Me.uibtnShowPanels.Text = "Show Panel"
    Else
      _isVisiblePanel = True
      Me.uibtnShowPanels.Text = "Hide Panel"
    End If
    Me.usrViewGenericAll.ShowFilterPanels(_isVisiblePanel)
  End Sub

  Private Sub uibtnShowQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnShowQuery.Click
    ' Same toggle pattern, applied to the query area.
    If _isVisibleQuery = True Then
      _isVisibleQuery = False
      Me.uibtnShowQuery.Text = "Show Query"
    Else
      _isVisibleQuery = True
      Me.uibtnShowQuery.Text = "Hide Query"
    End If
    Me.usrViewGenericAll.ShowQuery(_isVisibleQuery)
  End Sub

  Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
    ' Both OK and Cancel save the list's layout preferences before the dialog ends.
    Me.usrViewGenericAll.SavePreferences()
  End Sub

  Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
    Me.usrViewGenericAll.SavePreferences()
  End Sub

  Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
    Try
      ' Asks first, with No as the default button. It adds the ID of every record row in the list;
      ' group and other non-record rows are skipped.
      If MessageBox.Show("Add all " & Me.usrViewGenericAll.usrGridExGeneric.GridEX.RowCount.ToString("N0") & " records?                                   ", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
        Dim intRow As Integer
        For intRow = 0 To Me.usrViewGenericAll.usrGridExGeneric.GridEX.RowCount - 1
          Dim myRow As Janus.Windows.GridEX.GridEXRow = Me.usrViewGenericAll.usrGridExGeneric.GridEX.GetRow(intRow)
          If myRow.RowType = RowType.Record Then
            arySelectedIDs.Add(myRow.DataRow.row(Me.EntityName & " " & Me.EntityName & "ID"))
          End If
        Next
        RefreshSelected(Nothing)
      End If
    Catch ex As Exception
      LogError.Write(ex, "uiBtnAdd_Click")
    End Try
  End Sub

  Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
    Try
      ' Adds only the rows the user has highlighted in the list, without a prompt, skipping
      ' non-record items.
      For Each myItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrViewGenericAll.usrGridExGeneric.GridEX.SelectedItems
        If myItem.RowType = RowType.Record Then
          arySelectedIDs.Add(myItem.GetRow.DataRow.row(Me.EntityName & " " & Me.EntityName & "ID"))
        End If
      Next
      RefreshSelected(Nothing)
    Catch ex As Exception
      LogError.Write(ex, "uiBtnAddAll_Click")
    End Try
  End Sub

  Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
    ' Guarded because RemoveSelected reads the current row, and there is none in an empty grid.
    If Me.GridEXSelected.RowCount > 0 Then
      RemoveSelected()
    End If
  End Sub

  Private Sub uiBtnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveAll.Click
    Try
      If Me.GridEXSelected.RowCount > 0 Then
        ' After confirmation the ID list is emptied and the rebuild fetches nothing, which leaves
        ' the selected grid empty.
        If MessageBox.Show("Remove all " & Me.GridEXSelected.RowCount.ToString("N0") & " records?                                       ", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
          Me.arySelectedIDs.Clear()
          RefreshSelected(Nothing)
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "uiBtnRemoveAll_Click")
    End Try
  End Sub

  Private Sub chkRememberFilters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRememberFilters.CheckedChanged
    ' Writes "TRUE" or "FALSE", the form the constructor compares against.
    Me.PreferencesDIT.SetValue("frmEntityPicker.RememberLastFilter", Me.chkRememberFilters.Checked.ToString.ToUpper)
  End Sub

  Private Sub cboSelectFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' The new index is saved first and the list is then reloaded, so the reload runs with the new
    ' SelectFrom value.
    Me.PreferencesDIT.SetValue("frmEntityPicker.SelectFrom.Index", Me.cboSelectFrom.SelectedIndex.ToString)
    Me.usrViewGenericAll.RefreshList()
  End Sub

#End Region

End Class
