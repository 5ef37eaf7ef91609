' Fills the lookup editor's drop-down list each time it is about to open and adjusts the popup and
' context menu around it. LookUpEditBeforePopup picks between two builders:
' PopulatePickListCascade, used when the parent is a CascadingPanel, queries an Excel sheet or the
' database filtered by the values of sibling BaseControls; PopulatePickList covers every other
' case and binds a custom DataTable, activity types, priorities, users or the field's picklist.
' LookUpEditOnPopup then adds an Edit button to the popup window when a header is shown. The
' _firstTimeStandalone and _styleChangedStandalone flags decide when that button is re-added, and
' hasPickList and isPopupOpen record state for the rest of the class.
#Region "Imports"

Imports System.IO

Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Framework.PickLists
Imports Act.Framework.Activities
Imports Act.Framework.Users
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Act.Shared.ComponentModel
Imports Act.Shared.Drawing
Imports Act.UI.Core
Imports Act.UI.Core.Classes

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Views
Imports Gallanex.Common.Data
Imports Gallanex.Common.Components
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.UI
Imports Gallanex.Common.Meetings
Imports Gallanex.Common.Custom
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Drawing
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Images

Imports Microsoft.VisualBasic.CompilerServices

Imports ACTData
Imports Act.Framework.Roles
Imports System.IO.Compression

Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo

#End Region

Namespace CustomControls
    Partial Public Class BaseControl
        Inherits System.Windows.Forms.UserControl
        Implements IHostControlBoundComponent

#Region "Variables"

#End Region

#Region "Controls"

#End Region

#Region "Properties"

        ''' <summary>
        ''' HostFramework supplies the picklists, activity types, users and database queries used
        ''' below, while HostApplication is used only for activity priorities. DBFieldDescriptor is
        ''' the key used to look up this field's picklist.
        ''' </summary>
        Private WithEvents HostFramework As Act.Framework.ActFramework
        Private WithEvents HostApplication As Act.UI.ActApplication
        Private WithEvents DBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("ACT!")>
        Public Property IsLabelReadOnly() As Boolean
            Get
                ' Five parent table types force a read-only label no matter what was set. The
                ' stored _isLabelReadOnly value is returned only for other parents.
                If TableTypeParent = ACTTableName.TBL_CUSTOMPARENT Then
                    Return True
                ElseIf TableTypeParent = ACTTableName.TBL_CONTACT Then
                    Return True
                ElseIf TableTypeParent = ACTTableName.TBL_COMPANY Then
                    ' this part is optional, but it corrects a bug in which
                    ' TBL_COMPANY fields in the contact program have value boxes that are editable
                    ' when they should not be
                    Return True
                ElseIf TableTypeParent = ACTTableName.TBL_GROUP Then
                    Return True
                ElseIf TableTypeParent = ACTTableName.TBL_OPPORTUNITY Then
                    Return True
                Else
                    Return _isLabelReadOnly
                End If
            End Get

            Set(value As Boolean)
                ' The value is always stored, but the getter ignores it while the parent is one of
                ' the five forced table types.
                _isLabelReadOnly = value
            End Set
        End Property

#End Region

#Region "Popup Cascade"

        ''' <summary>
        ''' Walks the CascadingPanel's field list in order. Each earlier field that has a sibling
        ''' BaseControl adds a WHERE condition on that sibling's current text. When the walk reaches
        ''' this control's own field, it builds a SELECT DISTINCT for that column and runs it. For
        ''' example, with CascadingFields "Country:Cntry|State:St" and ACTField "St", the first
        ''' token finds the sibling bound to Cntry with text US. The second token then yields SELECT
        ''' DISTINCT [State] FROM [table] WHERE [table].[Country] ='US' ORDER BY [State].
        ''' </summary>
        Private Sub PopulatePickListCascade()
            Try
                Dim multiCascade As String = CType(Me.Parent, CascadingPanel).CascadingFields
                Dim fname As String = CType(Me.Parent, CascadingPanel).CascadingExcelFile
                Dim dtP As DataTable = Nothing

                'Get picklist field
                Dim fields As String() = multiCascade.Split("|"c, ","c)
                Dim masterPicklist As String = ""
                Dim masterPicklistField As String = ""
                Dim pField As String = ""
                Dim strS As String = "SELECT DISTINCT "
                Dim strF As String = " FROM [" + Me.PickListCascadeTable + "] "
                Dim strW As String = ""
                Dim strO As String = ""
                For Each pField In fields
                    ' IndexOf returns -1 when there is no colon, so the +1 turns into 0 and the
                    ' whole token becomes the field name.
                    masterPicklistField = pField.ToString.Substring(pField.ToString.IndexOf(":") + 1)

                    If pField.ToString.IndexOf(":") <> -1 Then
                        'field is name
                        masterPicklist = pField.ToString.Substring(0, pField.ToString.IndexOf(":"))
                    Else
                        'field or picklist no name exist
                        masterPicklist = masterPicklistField
                    End If

                    ' Tokens are split on both '|' and ','. A token is either "column:field" or a
                    ' bare field used as both the column and the field.
                    If masterPicklistField = Me.ACTField Then
                        ' This assignment replaces any ORDER BY columns gathered from earlier
                        ' tokens, so the final query is ordered only by this control's own column.
                        strO = "[" & masterPicklist & "]"

                        ' When the configured workbook exists, the query targets the sheet as
                        ' [SheetName$] and carries no table-qualified column names. Otherwise it
                        ' runs against the database table named by PickListCascadeTable.
                        If IO.File.Exists(fname) Then
                            strS = strS & " [" & masterPicklist & "] FROM [" & Me.PickListExcelSheetName & "$] " & CStr(IIf(strW = String.Empty, "", " WHERE " & strW)) & " " & CStr(IIf(strO = String.Empty, "", " ORDER BY " & strO))
                            dtP = ImportEngine.DataManager.getDataFromXLSXSQL(fname, Me.PickListExcelSheetName, True, strS)
                        Else
                            strS = strS & " [" & masterPicklist & "] " & strF & " " & CStr(IIf(strW = String.Empty, "", " WHERE " & strW)) & " " & CStr(IIf(strO = String.Empty, "", " ORDER BY " & strO))
                            dtP = Data.SQL.getSQLDataTable(Me.HostFramework, GallanexEnumorators.EntityDataMode.ActDB, strS, "Picklist")

                        End If
                        ' Stops at this control's own field, so fields listed after it in the
                        ' cascade never filter its list.
                        Exit For
                    End If

                    ' Only the first sibling BaseControl whose ACTField matches is used. A token
                    ' with no matching sibling adds neither a filter nor an ordering.
                    For Each ctrl As Control In Me.Parent.Controls
                        If TypeOf (ctrl) Is BaseControl Then
                            If CType(ctrl, BaseControl).ACTField = masterPicklistField Then
                                If IO.File.Exists(fname) Then
                                    'Where value with type 7 not working - tried manualy with quotes
                                    'fix type 7 value with quotes 
                                    If CType(ctrl, BaseControl).ActFieldDataType = 7 Then
                                        strW = strW & CStr(IIf(strW = String.Empty, "", " AND ")) & "[" & masterPicklist & "] =" & ToExcelNumericLiteral(CType(ctrl, BaseControl).TextValue) & " "
                                    Else
                                        strW = strW & CStr(IIf(strW = String.Empty, "", " AND ")) & "[" & masterPicklist & "] ='" & Replace(CType(ctrl, BaseControl).TextValue, "'", "''") & "' "
                                    End If
                                Else
                                    ' The database query qualifies each column with the cascade
                                    ' table name and always quotes the sibling's text.
                                    strW = strW & CStr(IIf(strW = String.Empty, "", " AND ")) & "[" & Me.PickListCascadeTable & "].[" & masterPicklist & "] ='" & Replace(CType(ctrl, BaseControl).TextValue, "'", "''") & "' "
                                End If

                                strO = strO & CStr(IIf(strO = String.Empty, "", ", ")) & "[" & masterPicklist & "]"
                                Exit For
                            End If
                        End If
                    Next
                Next

                'Create a empty datatable to bind to the cascading lookup
                Dim tbl1 As DataTable = New DataTable("PickList")
                ' Value and Display are both filled from the first result column, so the stored
                ' value equals the shown text.
                tbl1.Columns.Add("Value", Type.GetType("System.String"))
                tbl1.Columns.Add("Display", Type.GetType("System.String"))


                'Populate datatable with picklists
                For Each row As DataRow In dtP.Rows
                    ' If no token names this control's field, dtP is still Nothing at this point.
                    ' The exception that follows is caught and logged, and the previously bound
                    ' data source stays in place.
                    tbl1.Rows.Add(row(dtP.Columns(0).ColumnName), row(dtP.Columns(0).ColumnName))
                Next

                'Bind ds to lookup
                LookUpEdit1.Properties.ValueMember = "Value"
                LookUpEdit1.Properties.DisplayMember = "Display"
                LookUpEdit1.Properties.DataSource = tbl1

                ' The panel's IsLimitToList setting decides whether typed text not in the list is
                ' accepted as a new value.
                If CType(Me.Parent, CascadingPanel).IsLimitToList = False Then
                    LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.True
                    LookUpEdit1.Properties.TextEditStyle = TextEditStyles.Standard
                Else
                    LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
                    LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor
                End If

            Catch ex As Exception
                ' Errors are only logged, so the popup still opens with whatever list was bound
                ' before.
                LogError.Write(ex, "PopulatePickListCascase")
            End Try
        End Sub

        ''' <summary>
        ''' Parses with the current culture and any number style, then writes the number in
        ''' invariant form. For example, "1.234,5" under a comma-decimal culture becomes 1234.5.
        ''' Text that does not parse is returned quoted, so O'Neil becomes 'O''Neil'.
        ''' </summary>
        Private Shared Function ToExcelNumericLiteral(value As String) As String
            Dim number As Decimal
            If Decimal.TryParse(value, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, number) Then
                Return number.ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If
            Return "'" & Replace(value, "'", "''") & "'"
        End Function
#End Region

#Region " PickList Populates "

        ''' <summary>
        ''' Rebuilds the editor's buttons and data source on each call. The sources are tried in
        ''' this order: CustomPickListDT, then, for bound controls only, a blank placeholder under a
        ''' CascadingPanel, the activity Type, Priority or Scheduled For lists, and finally the
        ''' field's picklist. An unbound control without a custom table keeps its previous data
        ''' source.
        ''' </summary>
        Private Sub PopulatePickList()
            'Check for design time
            If DesignMode = True Then

                Exit Sub
            End If
            ' Buttons are cleared first so that repeated calls from the popup handler do not pile
            ' up extra drop-down buttons.
            LookUpEdit1.Properties.Buttons.Clear()
            DateEdit1.Properties.Buttons.Clear()
            DateEdit1.Properties.ButtonsStyle = BorderStyles.NoBorder
            LookUpEdit1.Properties.ButtonsStyle = BorderStyles.NoBorder

            'Picklist properties
            LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
            LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            LookUpEdit1.Properties.SearchMode = SearchMode.AutoComplete

            ' Set some properties for the LookUpEdit's popup.
            ' Hide the footer.
            LookUpEdit1.Properties.ShowFooter = False
            ' Hide the header.
            LookUpEdit1.Properties.ShowHeader = False

            ' Read-only controls get no drop-down button on either editor.
            If isReadOnly = False Then
                ' For this LookUpEdit, add the editor's default button.
                LookUpEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
                ' For this DateEdit, add the editor's default button.
                DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
            End If

            'If PicklistDatatable is used
            If Me.CustomPickListDT IsNot Nothing Then
                LookUpEdit1.Properties.ValueMember = "Value"
                LookUpEdit1.Properties.DisplayMember = "Display"
                LookUpEdit1.Properties.DataSource = Me.CustomPickListDT

            Else
                If isBound Then  'MS-90
                    ' The single blank row is only a placeholder. PopulatePickListCascade supplies
                    ' the real rows, and LookUpEditBeforePopup calls it instead of this method
                    ' when the parent is a CascadingPanel.
                    If TypeOf Me.Parent Is CascadingPanel Then
                        'Create a dummy struc for design time
                        hasPickList = True

                        Dim tbl1 As DataTable = New DataTable("blank")
                        tbl1.Columns.Add("Value")
                        tbl1.Rows.Add(New Object() {String.Empty})
                        Dim ds As DataSet = New DataSet()
                        ds.Tables.Add(tbl1)
                        LookUpEdit1.Properties.ValueMember = "Value"
                        LookUpEdit1.Properties.DisplayMember = "Value"
                        LookUpEdit1.Properties.DataSource = ds.Tables(0)

                        'Set limit to list
                        LookUpEdit1.Properties.ShowHeader = True

                        If CType(Me.Parent, CascadingPanel).IsLimitToList Then
                            LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
                            LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor
                        Else
                            LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.True
                            LookUpEdit1.Properties.TextEditStyle = TextEditStyles.Standard
                        End If

                    ElseIf (TableType = ACTTableName.TBL_ACTIVITY And Me.ACTField.ToUpper = "Type".ToUpper) Then
                        hasPickList = True

                        Dim tbl1 As DataTable = New DataTable("ActityTypes")
                        ' The column is typed Object, so each row holds the framework object
                        ' itself, and the selected value is that object rather than a string.
                        Dim col1 = tbl1.Columns.Add("ActivityType", Type.GetType("System.Object"))
                        For Each at As Act.Framework.Activities.ActivityType In Me.HostFramework.Activities.GetActivityTypes(False)
                            tbl1.Rows.Add(New Object() {at})
                        Next

                        Dim ds As DataSet = New DataSet()
                        ds.Tables.Add(tbl1)

                        LookUpEdit1.Properties.ValueMember = "ActivityType"
                        LookUpEdit1.Properties.DisplayMember = "ActivityType"
                        LookUpEdit1.Properties.DataSource = ds.Tables(0)

                        LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
                        LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor


                    ElseIf (TableType = ACTTableName.TBL_ACTIVITY And Me.ACTField.ToUpper = "Priority".ToUpper) Then
                        hasPickList = True

                        Dim tbl1 As DataTable = New DataTable("ActityPriority")
                        Dim col1 = tbl1.Columns.Add("ActityPriority", Type.GetType("System.Object"))

                        ' Priorities are read through HostApplication's framework rather than
                        ' HostFramework.
                        For Each at As Act.Framework.Activities.ActivityPriority In Me.HostApplication.ActFramework.Activities.GetActivityPriorities(True)
                            tbl1.Rows.Add(New Object() {at})
                        Next

                        Dim ds As DataSet = New DataSet()
                        ds.Tables.Add(tbl1)

                        LookUpEdit1.Properties.ValueMember = "ActityPriority"
                        LookUpEdit1.Properties.DisplayMember = "ActityPriority"
                        LookUpEdit1.Properties.DataSource = ds.Tables(0)

                        LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
                        LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor


                    ElseIf (TableType = ACTTableName.TBL_ACTIVITY And Me.ACTField.ToUpper = "Scheduled For".ToUpper) Then
                        hasPickList = True

                        Dim tbl1 As DataTable = New DataTable("ActityScheduledFor")
                        Dim col1 = tbl1.Columns.Add("ActityScheduledFor", Type.GetType("System.Object"))

                        ' Every user in the framework becomes one row of the Scheduled For list.
                        For Each at As User In Me.HostFramework.Users.Users
                            tbl1.Rows.Add(New Object() {at})
                        Next

                        Dim ds As DataSet = New DataSet()
                        ds.Tables.Add(tbl1)

                        LookUpEdit1.Properties.ValueMember = "ActityScheduledFor"
                        LookUpEdit1.Properties.DisplayMember = "ActityScheduledFor"
                        LookUpEdit1.Properties.DataSource = ds.Tables(0)

                        LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
                        LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor

                    Else


                        ' The field's own picklist is the default. For the activity Regarding
                        ' field it is replaced by the picklist for the activity's type, taken from
                        ' Activity when one is set and from ActivityTemplate otherwise.
                        Dim picklist1 As PickList = Me.HostFramework.PickLists.GetPickLists.Item(DBFieldDescriptor)
                        If TableType = ACTTableName.TBL_ACTIVITY And Me.ACTField.ToUpper = "Regarding".ToUpper Then
                            If Me.Activity IsNot Nothing Then
                                picklist1 = Me.HostFramework.Activities.GetRegardingPicklist(Me.Activity.Type)
                            Else
                                picklist1 = Me.HostFramework.Activities.GetRegardingPicklist(Me.ActivityTemplate.Type)
                            End If

                        End If


                        If Not picklist1 Is Nothing Then
                            hasPickList = True
                            Dim bLimitToList As Boolean = False
                            Dim bShowDescriptions As Boolean = False
                            Dim typeAhead = False
                            ' Without an attribute collection the defaults apply: typed text is
                            ' accepted, descriptions are hidden and isMultiSelect keeps its
                            ' current value.
                            If Not Me.AttributeCollection Is Nothing Then
                                bLimitToList = CType(Me.AttributeCollection.Item(FieldProperty.PickList), PickListAttribute).IsLimitToList
                                bShowDescriptions = CType(Me.AttributeCollection.Item(FieldProperty.PickList), PickListAttribute).ShowDescription
                                Me.isMultiSelect = CType(Me.AttributeCollection.Item(FieldProperty.PickList), PickListAttribute).IsMultiSelect
                                typeAhead = CType(Me.AttributeCollection.Item(FieldProperty.PickList), PickListAttribute).IsTypeAhead
                            End If


                            If bLimitToList Then
                                LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.False
                                LookUpEdit1.Properties.TextEditStyle = TextEditStyles.HideTextEditor
                            Else
                                LookUpEdit1.Properties.AcceptEditorTextAsNewValue = DefaultBoolean.True
                                LookUpEdit1.Properties.TextEditStyle = TextEditStyles.Standard
                            End If

                            Dim tbl1 As DataTable = New DataTable("states")
                            tbl1.Columns.Add("Value")
                            ' The Description column exists only when descriptions are shown,
                            ' which keeps every row's length equal to the column count.
                            If bShowDescriptions Then tbl1.Columns.Add("Description")

                            For Each picklistItem As PickListItem In picklist1.Items
                                If bShowDescriptions Then
                                    tbl1.Rows.Add(New Object() {picklistItem, picklistItem.Description})
                                Else
                                    tbl1.Rows.Add(New Object() {picklistItem})
                                End If
                                If Me.isMultiSelect = True Then
                                    ' The checked combo receives the plain Value strings, while
                                    ' the lookup rows hold the PickListItem objects.
                                    Me.CheckedComboBoxEdit1.Properties.Items.Add(picklistItem.Value)
                                End If
                            Next

                            Dim ds As DataSet = New DataSet()
                            ds.Tables.Add(tbl1)
                            LookUpEdit1.Properties.ValueMember = "Value"
                            LookUpEdit1.Properties.DisplayMember = "Value"
                            LookUpEdit1.Properties.DataSource = ds.Tables(0)

                            ' A header is shown for real picklists, so the Edit button is added
                            ' when the popup opens.
                            LookUpEdit1.Properties.ShowHeader = True


                        Else

                            'Create a dummy struc for design time
                            Dim tbl1 As DataTable = New DataTable("blank")
                            tbl1.Columns.Add("Value")
                            tbl1.Rows.Add(New Object() {String.Empty})
                            Dim ds As DataSet = New DataSet()
                            ds.Tables.Add(tbl1)
                            LookUpEdit1.Properties.ValueMember = "Value"
                            LookUpEdit1.Properties.DisplayMember = "Value"
                            LookUpEdit1.Properties.DataSource = ds.Tables(0)
                        End If

                    End If ' picklists
                End If ' isbound
            End If

        End Sub

        ''' <summary>
        ''' Sets the flag that makes the next popup re-add the Edit button instead of only
        ''' repositioning it.
        ''' </summary>
        Private Sub LookUpEdit_OnStyleChanged(sender As Object, eventArgs As EventArgs) 'MS -663
            _styleChangedStandalone = True
        End Sub

        ''' <summary>
        ''' Repopulates on every opening, so a cascading list always reflects the siblings' current
        ''' values. The popup is made 300 pixels wider than the editor before the list is filled.
        ''' </summary>
        Private Sub LookUpEditBeforePopup(sender As Object, eventArgs As EventArgs)
            isPopupOpen = True 'MS-248
            Try
                'Change cursor
                Cursor.Current = Cursors.WaitCursor
                LookUpEdit1.Properties.PopupWidth = LookUpEdit1.Width + 300

                If TypeOf Me.Parent Is CascadingPanel Then
                    Call PopulatePickListCascade()

                Else
                    'Populate the picklist
                    Call PopulatePickList()
                End If

            Catch ex As Exception
                LogError.Write(ex, "LookUpEditBeforePopup")
            End Try
        End Sub

        ''' <summary>
        ''' Runs after the popup window exists and only when a header is shown. On the first
        ''' opening, or after a style change, it adds the Edit button and clears both flags. On
        ''' later openings it only updates the button's size and location.
        ''' </summary>
        Private Sub LookUpEditOnPopup(sender As Object, eventArgs As EventArgs)
            'MS=116  Changes in listbox/picklist (edit, popup and notes, also add and move to, due on and activity datat)
            If LookUpEdit1.Properties.ShowHeader Then
                Dim lookupWindow = CType(sender, DevExpress.Utils.Win.IPopupControl).PopupWindow
                editButton.FlatStyle = FlatStyle.System
                editButton.Name = "editButton"
                editButton.Text = "Edit"

                If _firstTimeStandalone OrElse _styleChangedStandalone Then
                    _buttonHelper.AddButtons(lookupWindow, editButton)
                    _firstTimeStandalone = False
                    _styleChangedStandalone = False
                    ' Exit Sub skips the resize call on the opening where the button was just
                    ' added.
                    Exit Sub
                End If
                _buttonHelper.UpdateButtonsSizeAndLocation(lookupWindow)
            End If

        End Sub

#End Region

#Region " Menu 'RightClick' "

        ''' <summary>
        ''' Adds one shared "Lookup &lt;field&gt;" item to an editor's context menu, except for
        ''' custom tables. The Finally block unhooks this handler from all four editors, including
        ''' on the early exit, so it runs once per attachment.
        ''' </summary>
        Private Sub mymenu_Popup(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.BeforeShowMenuEventArgs)
            Try
                If TableTypeActive = ACTTableName.TBL_CUSTOM Then

                    Exit Sub
                End If

                ' The Contains check keeps the item from appearing twice, and the same item
                ' instance is reused once it has been created.
                If Not CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Contains(itemLookup) Then

                    If itemLookup Is Nothing Then
                        itemLookup = New DevExpress.Utils.Menu.DXMenuItem("Lookup " + Me.ACTField, AddressOf LookupMenu)
                        itemLookup.BeginGroup = True
                    End If

                    CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(itemLookup)

                End If

            Catch ex As Exception
                LogError.Write(ex, "mymenu_Popup")
            Finally
                'PE -497 
                RemoveHandler DateEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
                RemoveHandler HyperLinkEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
                RemoveHandler LookUpEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
                RemoveHandler TextEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
            End Try

        End Sub

#End Region

        Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean
            Dim currentname As String = ""

        End Function

    End Class
End Namespace
