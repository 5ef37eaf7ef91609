' Provides a WinForms combo box that mirrors one field of the current ACT! contact, company, group
' or opportunity, and offers cascading pick-list values from a lookup table. Setting ACTField
' resolves a field descriptor for the table named in ACTTable, subscribes to that table's
' current-record-changed event and loads the field into Text through DropdownGetValue. After that
' first load, TextChanged runs DropdownSetValue, which writes Text back to the record and calls
' Update on it. When the list drops down, it is rebuilt with a SELECT DISTINCT query on the parent
' panel's linked table, filtered by the text of sibling cascade combos bound to earlier fields in
' the panel's cascade list. HostApplication, HostFramework and ACTTable must all be set before
' ACTField.
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports System.ComponentModel.Design.Serialization
Imports Act.Shared.Collections
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports System.Data.SqlClient
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes.SharedFolder

Namespace CustomControls

    <ToolboxBitmap(GetType(ComboBox))> _
    Public Class ComboBoxGallanexCascade
        Inherits System.Windows.Forms.ComboBox
        ''' <summary>
        ''' Both host references must be assigned before ACTField, because its setter passes
        ''' HostFramework to the descriptor lookup and attaches handlers to HostApplication events.
        ''' </summary>
        Private _HostFramework As ActFramework
        Private _HostApplication As ActApplication
        Private _ACTField As String = String.Empty
        Private _ACTTable As String = String.Empty
        Private _EntityName As String = String.Empty
        Private _CascadeField As String = String.Empty
        ''' <summary>
        ''' The ACTField setter assigns only the descriptor that matches ACTTable; the read and
        ''' write methods check it for Nothing before using it.
        ''' </summary>
        Private ContactFieldDescriptor As ContactFieldDescriptor
        Private CompanyFieldDescriptor As CompanyFieldDescriptor
        Private GroupFieldDescriptor As GroupFieldDescriptor
        Private OpportunityFieldDescriptor As MutableEntityFieldDescriptor
        ''' <summary>
        ''' The delegates are stored so that AddHandler and RemoveHandler always use the same
        ''' handler instance; the parameterless Subs are accepted through VB's relaxed delegate
        ''' conversion.
        ''' </summary>
        Private RefreshListDetailsEventHandler As EventHandler = AddressOf DropdownGetValue
        Private UpdateListDetailsEventHandler As EventHandler = AddressOf DropdownSetValue
        Private _intListType As Integer = 0

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Detaches the refresh handler from all four record-changed events. Removing a handler
        ''' that was never attached has no effect, so it does not matter which table was bound.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso HostApplication IsNot Nothing Then
                RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            End If
            MyBase.Dispose(disposing)
        End Sub

        <Browsable(False)> _
        Public Property HostApplication() As ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As ActApplication)
                _HostApplication = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        ''' <summary>
        ''' Returns an empty string and discards any assigned value, so nothing set here reaches the
        ''' control.
        ''' </summary>
        <Obsolete("CascadeControl are deprecated.  Instead, please use the new CascadeField property."), Browsable(True), Description("Set the control to cascade down to"), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property CascadeControl As String
            Get
                Return String.Empty
            End Get
            Set(value As String)
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Set the field from the lookup table to cascade. Only applicableif the dropdown is in a cascading panel."), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property CascadeField() As String
            Get
                Return _CascadeField
            End Get
            Set(ByVal value As String)
                _CascadeField = value
            End Set
        End Property

        Public Property intListType As Integer
            Get
                Return _intListType
            End Get
            Set(ByVal value As Integer)
                _intListType = value
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                ' Order matters: ACTTable selects the branch, and the match is case-sensitive. If
                ' ACTField is set while ACTTable is empty or holds any other value, only the name
                ' is stored, with no descriptor and no event wiring.
                _ACTField = value
                Try
                    Select Case ACTTable
                        Case "CONTACT"
                            ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                            ' Removing the handler before adding it keeps a repeated assignment
                            ' from attaching it twice, which would refresh Text twice on each
                            ' record change.
                            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            ' Loads the current record's value at once; this first call also
                            ' attaches the TextChanged write-back handler in its Finally block.
                            DropdownGetValue()
                        Case "COMPANY"
                            CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            DropdownGetValue()
                        Case "GROUP"
                            GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            DropdownGetValue()
                        Case "OPPORTUNITY"
                            OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            DropdownGetValue()
                    End Select
                Catch ex As Exception
                    ' Any failure, such as HostApplication still being Nothing, is logged and the
                    ' setter returns normally, leaving the control unbound.
                    Gallanex.Common.Utilities.LogError.Write(ex, "ComboBoxGallanex:SET_FieldName")
                End Try
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Set the ACT! table to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTTable As String
            Get
                Return _ACTTable
            End Get
            Set(ByVal value As String)
                _ACTTable = value
            End Set
        End Property

        <Browsable(True), Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        ''' <summary>
        ''' Writes Text into the bound field of the current record and saves it with Update; because
        ''' it runs on every TextChanged once attached, each change to the text is saved. Nothing is
        ''' written unless the host's current view is the detail view of the bound table and both
        ''' the record and the descriptor exist. Unlike DropdownGetValue, this method rethrows
        ''' errors to whatever raised TextChanged.
        ''' </summary>
        Private Sub DropdownSetValue()
            Try
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And ACTTable = "CONTACT" Then
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing And ContactFieldDescriptor IsNot Nothing Then
                        ContactFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Me.Text)
                        HostApplication.ApplicationState.CurrentContact.Update()
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And ACTTable = "COMPANY" Then
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing And CompanyFieldDescriptor IsNot Nothing Then
                        CompanyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Me.Text)
                        HostApplication.ApplicationState.CurrentCompany.Update()
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And ACTTable = "GROUP" Then
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing And GroupFieldDescriptor IsNot Nothing Then
                        GroupFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Me.Text)
                        HostApplication.ApplicationState.CurrentGroup.Update()
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And ACTTable = "OPPORTUNITY" Then
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing And OpportunityFieldDescriptor IsNot Nothing Then
                        OpportunityFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Me.Text)
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
            Try

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Copies the bound field of the current record into Text. The write-back handler is
        ''' detached first, so this load does not save the value straight back, and the Finally
        ''' block reattaches it even after an error. When the current view is not the bound table's
        ''' detail view, Text is left unchanged; when the view matches but the record or descriptor
        ''' is missing, Text is cleared.
        ''' </summary>
        Private Sub DropdownGetValue()
            Try
                RemoveHandler Me.TextChanged, UpdateListDetailsEventHandler
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And ACTTable = "CONTACT" Then
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing And ContactFieldDescriptor IsNot Nothing Then
                        Me.Text = CStr(ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                    Else
                        Me.Text = String.Empty
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And ACTTable = "COMPANY" Then
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing And CompanyFieldDescriptor IsNot Nothing Then
                        Me.Text = CStr(CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                    Else
                        Me.Text = String.Empty
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And ACTTable = "GROUP" Then
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing And GroupFieldDescriptor IsNot Nothing Then
                        Me.Text = CStr(GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                    Else
                        Me.Text = String.Empty
                    End If
                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And ACTTable = "OPPORTUNITY" Then
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing And OpportunityFieldDescriptor IsNot Nothing Then
                        Me.Text = CStr(OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                    Else
                        Me.Text = String.Empty
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged rather than rethrown, so a failed refresh does not propagate
                ' into the host's record-change event.
                Gallanex.Common.Utilities.LogError.Write(ex, "ComboBoxGallanexCascade:RefreshUI")
            Finally
                AddHandler Me.TextChanged, UpdateListDetailsEventHandler
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds the item list each time the list drops down, using the parent panel's cascade
        ''' definition and the current text of sibling cascade combos.
        ''' </summary>
        Private Sub ComboBox1_DropDown(sender As Object, e As EventArgs) Handles MyBase.DropDown

            Const strSqls0l = "SELECT DISTINCT "
            Dim strSql As String = strSqls0l
            Dim strSqlEnd As String
            Dim strWhere As String
            Dim strOrderby As String

            Try
                'Clear the combo box
                Me.DisplayMember = Me.DisplayMember
                Me.ValueMember = Me.ValueMember
                Me.Items.Clear()
                ' The parent must be a PanelCascadeGallanex. Otherwise the cast throws after Items
                ' were cleared, and the list stays empty.
                Dim xLinkedTable As String = CType(Me.Parent, PanelCascadeGallanex).CascadingFields
                ' LinkedTable is read through late binding on the parent, so it needs Option
                ' Strict Off and fails at run time if the parent lacks that member. It is placed
                ' into the SQL as the FROM target without brackets.
                Dim xLinkedTable0 As String = CObj(Me.Parent).LinkedTable
                strSqlEnd = " FROM " & xLinkedTable0
                strWhere = ""
                strOrderby = ""

                ' CascadingFields is a list of alias:field entries separated by '|' or ','. The
                ' alias is the lookup-table column, and the field is matched against the ACTField
                ' of this combo and its siblings. If an entry has no colon, IndexOf returns -1,
                ' the alias Substring throws, and the error is logged with the list left empty.
                Dim strfields = xLinkedTable.Split(New Char() {"|"c, ","c})
                Dim fieldInfo As String
                For Each fieldInfo In strfields
                    Dim xFieldName = fieldInfo.ToString.Substring(fieldInfo.ToString.IndexOf(":") + 1)
                    Dim xAlias = fieldInfo.ToString.Substring(0, fieldInfo.ToString.IndexOf(":"))
                    ' Entries are processed in order up to this control's own field. Entries after
                    ' it never filter the query, because the loop exits once the list is filled.
                    If xFieldName = Me.ACTField Then
                        ' This assigns rather than appends, which discards the order columns
                        ' gathered from earlier entries, so results sort by this column only.
                        strOrderby = "[" & xAlias & "]"
                        ' Example: CascadingFields "Cty:Country|Rgn:Region", LinkedTable Lookup,
                        ' this ACTField Region, and a sibling bound to Country showing France.
                        ' Spacing aside, this produces SELECT DISTINCT [Rgn] FROM Lookup WHERE
                        ' [Lookup].[Cty] ='France' ORDER BY [Rgn], and each returned row's Rgn
                        ' value becomes an item.
                        strSql = strSql & " [" & xAlias & "] " & strSqlEnd & " " + IIf(strWhere = String.Empty, "", " WHERE " & strWhere) + " " + IIf(strOrderby = String.Empty, "", " ORDER BY " & strOrderby)
                        Dim Data1 As DataTable = SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.ContactMode, strSql, "Picklist")
                        For Each row As DataRow In Data1.Rows
                            Me.Items.Add(row(xAlias).ToString())
                        Next
                        Exit For
                    Else
                        ' For an earlier entry, every sibling cascade combo bound to that field
                        ' adds an equality filter on its current Text, with single quotes doubled.
                        ' An empty sibling still filters on an empty string, and two siblings
                        ' bound to the same field add two conditions.
                        For Each c As Control In Me.Parent.Controls
                            If TypeOf c Is ComboBoxGallanexCascade Then
                                If CType(c, ComboBoxGallanexCascade).ACTField = xFieldName Then
                                    strWhere = strWhere + IIf(strWhere = String.Empty, "", " AND ") + "[" + xLinkedTable0 + "].[" + xAlias + "] ='" + CType(c, ComboBoxGallanexCascade).Text.Replace("'", "''") + "' "

                                    strOrderby = strOrderby + IIf(strOrderby = String.Empty, "", ", ") + "[" + xAlias + "]"

                                End If
                            End If
                        Next
                    End If

                Next
                ' Reselects the loaded item whose text exactly equals the current Text, so the
                ' bound value stays selected after the list is rebuilt.
                For Each row In Me.Items
                    If row.ToString = Me.Text Then
                        Me.SelectedItem = row
                        Me.SelectedItem = row
                        Me.SelectedValue = row
                        Me.SelectedValue = row
                        Me.Text = Me.Text
                        Me.Text = Me.Text
                        Exit For
                    End If
                Next

            Catch ex As Exception
                ' Errors are logged and not rethrown, so the list opens with whatever items were
                ' added before the failure.
                Gallanex.Common.Utilities.LogError.Write(ex, "DoDropDown")
            End Try

        End Sub

    End Class

End Namespace
