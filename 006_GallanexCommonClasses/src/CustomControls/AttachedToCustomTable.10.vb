' Shows a parent record's custom-table child rows in a Janus GridEX grid. LoadLayouFiles picks and
' loads a saved grid layout, or builds default columns, then applies color rules and sets the edit
' mode. Layout loading has to come first, because the color rules and edit settings act on the
' root table it produces. GridexSetEditMode reads a network preference and, in edit mode, attaches
' three cell handlers. GridEX1_EditingCell fills combo lists from ACT picklists and cancels edits
' on read-only fields, and GridEX1_CellUpdated writes custom-entity edits back to the matching
' sub-entity. RefreshColors turns a rules XML file into sorted format conditions on the root
' table.
Option Strict Off
Imports System.IO
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework.ComponentModel
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.RecordManagers
Imports Act.Framework.Histories

Namespace CustomControls
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region " Enumeration "
    ''' <summary>
    ''' Each mode has an explicit value from 0 to 5, so an integer that is stored or compared keeps
    ''' mapping to the same member even if the members are reordered.
    ''' </summary>
    Public Enum CompanyAddMode
        AttachCurrentCompany = 0
        AttachContactsCompany = 1
        AttactParentCompany = 2
        AttachNoCompany = 3
        PickfromCompanyAttached = 4
        PickfromAllCompanies = 5
    End Enum

    ''' <summary>
    ''' The explicit values 0 to 5 fix the integer each contact mode stands for, independent of the
    ''' order of declaration.
    ''' </summary>
    Public Enum ContactAddMode
        AttachCurrentContact = 0
        AttactParentContacts = 1
        AttachNoContact = 2
        PickfromContactAttached = 3
        PickfromAllContacts = 4
        PickfromAttactCompanyContacts = 5
    End Enum

#End Region

#Region " Delegates "

    ''' <summary>
    ''' The canceled flag is passed ByVal, so a handler that assigns to it changes only its own copy
    ''' and the caller never sees the new value.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs, ByVal AttachedToCustomTable As AttachedToCustomTable, ByVal canceled As Boolean)

#End Region

    Private Sub InitializeComponent()
        Me.oDSsubItems = New System.Data.DataSet
        Me.subItems = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        CType(Me.oDSsubItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.subItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oDSsubItems
        '
        Me.oDSsubItems.DataSetName = "oDSsubItems"
        Me.oDSsubItems.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSsubItems.Tables.AddRange(New System.Data.DataTable() {Me.subItems})
        '
        'subItems
        '
        Me.subItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
        Me.subItems.TableName = "subItems"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ID"
        Me.DataColumn1.DataType = GetType(System.Guid)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "RecordManagerID"
        Me.DataColumn2.DataType = GetType(System.Guid)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ACTSubEntityItem"
        Me.DataColumn3.DataType = GetType(Object)
        '
        'AttachedToCustomTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "AttachedToCustomTable"
        Me.Size = New System.Drawing.Size(630, 150)
        CType(Me.oDSsubItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.subItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#Region " CustomTable "


    ''' <summary>
    ''' The layout path is chosen in two steps. Example: with parent entity "Contact" and child
    ''' entity "Projects", the preference "Contact.Projects.Child.Layout" holds a file name inside
    ''' the shared preference folder, and that file is used if it exists. Otherwise the default is
    ''' "Contact." plus ACTCustomTable plus ".Child.Layout", so the default name uses ACTCustomTable
    ''' rather than the child entity's name.
    ''' </summary>
    Private Sub LoadLayouFiles()
        Try

            If IO.File.Exists(PreferencesEntity.PreferenceFolderShared & PreferencesEntity.GetValue(Me.EntityManager.ManagedEntity.Name & "." & Me.ChildEntityManager.ManagedEntity.Name & ".Child.Layout")) Then
                LayoutFileNameandPath = PreferencesEntity.PreferenceFolderShared & PreferencesEntity.GetValue(Me.EntityManager.ManagedEntity.Name & "." & Me.ChildEntityManager.ManagedEntity.Name & ".Child.Layout")
            Else
                'Default is TabName.Child.Layout
                LayoutFileNameandPath = PreferencesEntity.PreferenceFolderShared & Me.EntityManager.ManagedEntity.Name & "." & Me.ACTCustomTable & ".Child.Layout"
            End If


            ' When no layout file exists, default columns are built from the child entity manager
            ' instead, so the grid is never left without a column set.
            If IO.File.Exists(LayoutFileNameandPath) Then

                GridExFunctions.GridExLoadLayouts(LayoutFileNameandPath, "", GridEX_CustomTables, HostFramework, "", ACTData.ACTTableName.TBL_CUSTOM, Me.ChildEntityManager)
            Else
                CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, GridEX_CustomTables, Me.ChildEntityManager, True)
            End If

            ' A layout can load successfully and still hide every column, which would leave the
            ' grid blank. This scan finds at least one visible column.
            Dim haveColumn As Boolean = False
            For Each column As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                If column.Visible Then
                    haveColumn = True
                    Exit For
                End If
            Next
            ' Nothing converts to 0 for an Integer, so the test means the column count is nonzero.
            ' Example: five columns that are all hidden trigger a rebuild, while zero columns do
            ' not.
            If Not haveColumn And GridEX_CustomTables.RootTable.Columns.Count <> Nothing Then
                CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, GridEX_CustomTables, Me.ChildEntityManager, True)
            End If

            ' Color rules apply only when ApplyColorRules is set and ColorRules.xml exists in the
            ' shared preference folder. A missing file is skipped silently.
            If Me.ApplyColorRules Then
                If IO.File.Exists(PreferencesEntity.PreferenceFolderShared & "ColorRules.xml") Then
                    RefreshColors(PreferencesEntity.PreferenceFolderShared & "ColorRules.xml")
                End If
            End If
            ' Edit mode is set after the layout is loaded, because it changes AllowEdit on the
            ' root table that the layout has just created.
            GridexSetEditMode()

            ' These three settings override whatever the loaded layout specified: the group-by box
            ' is hidden, the filter row is off, and sorting by column header is on.
            GridEX_CustomTables.GroupByBoxVisible = False
            GridEX_CustomTables.FilterMode = FilterMode.None
            GridEX_CustomTables.AutomaticSort = True
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the grid can be left with a partially applied
            ' layout.
            Call LogError.Write(ex, "LoadLayouFiles")
        End Try
    End Sub

#Region " GridEx events "

    ''' <summary>
    ''' Editing is enabled only when the preference value is "TRUE". Any other value, including an
    ''' empty one, falls to the read-only branch.
    ''' </summary>
    Private Sub GridexSetEditMode()
        Try

            Select Case PreferencesNetwork.GetValue("EditMode.Entityname")
                Case "TRUE"
                    GridEX_CustomTables.AllowEdit = InheritableBoolean.True
                    GridEX_CustomTables.RootTable.AllowEdit = InheritableBoolean.True
                    CType(GridEX_CustomTables, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = True
                    GridEX_CustomTables.RowHeaders = InheritableBoolean.True
                    GridEX_CustomTables.FocusCellFormatStyle.BackColor = System.Drawing.Color.White
                    GridEX_CustomTables.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.White
                    GridEX_CustomTables.FocusCellFormatStyle.BackgroundGradientMode = BackgroundGradientMode.Horizontal
                    GridEX_CustomTables.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
                    CType(GridEX_CustomTables, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = True
                    ' Each call in edit mode subscribes the handlers again. Running it twice
                    ' without switching back makes every event run twice, and each RemoveHandler
                    ' below removes only one subscription.
                    AddHandler GridEX_CustomTables.CellUpdated, AddressOf GridEX1_CellUpdated
                    AddHandler GridEX_CustomTables.CellValueChanged, AddressOf GridEX1_CellValueChanged
                    AddHandler GridEX_CustomTables.EditingCell, AddressOf GridEX1_EditingCell

                Case Else
                    GridEX_CustomTables.AllowEdit = InheritableBoolean.False
                    GridEX_CustomTables.RootTable.AllowEdit = InheritableBoolean.False
                    CType(GridEX_CustomTables, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = False
                    GridEX_CustomTables.RowHeaders = InheritableBoolean.False
                    'Change color when in read only mode
                    GridEX_CustomTables.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
                    GridEX_CustomTables.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
                    GridEX_CustomTables.FocusCellFormatStyle.BackgroundGradientMode = BackgroundGradientMode.Horizontal
                    GridEX_CustomTables.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
                    CType(GridEX_CustomTables, Janus.Windows.Common.ITextBoxOwner).UseDefaultMenu = False
                    ' Removing a handler that is not attached raises no error, so the read-only
                    ' branch can run repeatedly.
                    RemoveHandler GridEX_CustomTables.CellUpdated, AddressOf GridEX1_CellUpdated
                    RemoveHandler GridEX_CustomTables.CellValueChanged, AddressOf GridEX1_CellValueChanged
                    RemoveHandler GridEX_CustomTables.EditingCell, AddressOf GridEX1_EditingCell
            End Select

        Catch ex As Exception
            Call LogError.Write(ex, "GridexSetEditMode")
        End Try
    End Sub


    ''' <summary>
    ''' Every known descriptor type follows the same rule: a read-only field cancels the edit, and
    ''' an editable one looks up its picklist. A tag of any other type, or no tag, leaves editing
    ''' allowed with no picklist.
    ''' </summary>
    Private Sub GridEX1_EditingCell(ByVal sender As Object, ByVal e As EditingCellEventArgs)
        Dim activePicklists As Act.Framework.PickLists.PickList = Nothing
        Try
            If (TypeOf (e.Column.Tag) Is CustomEntityFieldDescriptor) Then
                Dim descriptor As CustomEntityFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    ' The picklist is looked up by the field's descriptor. The lookup result is
                    ' merged into the column below only when it is not Nothing.
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If

            ElseIf (TypeOf (e.Column.Tag) Is ActivityFieldDescriptor) Then
                Dim descriptor As ActivityFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If

            ElseIf (TypeOf (e.Column.Tag) Is ContactFieldDescriptor) Then
                Dim descriptor As ContactFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If
            ElseIf (TypeOf (e.Column.Tag) Is CompanyFieldDescriptor) Then
                Dim descriptor As CompanyFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If
            ElseIf (TypeOf (e.Column.Tag) Is GroupFieldDescriptor) Then
                Dim descriptor As GroupFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If
            ElseIf (TypeOf (e.Column.Tag) Is OpportunityFieldDescriptor) Then
                Dim descriptor As OpportunityFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If
            ElseIf (TypeOf (e.Column.Tag) Is Act.Framework.Notes.NoteFieldDescriptor) Then
                Dim descriptor As Act.Framework.Notes.NoteFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If
            ElseIf (TypeOf (e.Column.Tag) Is Act.Framework.Histories.HistoryFieldDescriptor) Then
                Dim descriptor As Act.Framework.Histories.HistoryFieldDescriptor
                descriptor = e.Column.Tag
                If Not descriptor.IsReadOnly Then
                    activePicklists = HostFramework.PickLists.GetPickLists()(descriptor)
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ' Any failure in the descriptor checks shows a message but does not cancel the edit.
            ' The picklist merge below still runs with whatever was found.
            System.Windows.Forms.MessageBox.Show("Unknown ACT! field: " + e.Column.Key + vbCr & "Can not update at this time.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            LogError.Write(ex, "GridEX1_CellUpdated")
        End Try

        'Merge the picklists with the dropdown
        If Not activePicklists Is Nothing Then
            ' The column is converted into an editable combo filled from the picklist. Turning
            ' LimitToList off lets the user type a value that is not in the list.
            If e.Column.HasValueList = False Then
                e.Column.HasValueList = True
            End If
            If e.Column.LimitToList = True Then
                e.Column.LimitToList = False
            End If
            With e.Column.ValueList
                ' The list is cleared first, so entering the same cell again does not pile up
                ' duplicate items.
                .Clear()
                Dim index As Integer
                For index = 0 To activePicklists.Items.Count - 1
                    ' The stored value and the displayed text are both set to the picklist item's
                    ' Value. An empty picklist produces an empty combo.
                    .Add(New GridEXValueListItem(activePicklists.Items.Item(index).Value, activePicklists.Items.Item(index).Value))
                Next
            End With


            If e.Column.EditType <> EditType.Combo Then
                e.Column.EditType = EditType.Combo
            End If


            ' Sorting and grouping on the displayed text keeps combo columns ordered by what the
            ' user sees.
            If e.Column.CompareTarget <> ColumnCompareTarget.Text Then
                e.Column.CompareTarget = ColumnCompareTarget.Text
            End If

            If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Text Then
                e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only custom-entity fields are written back. The other descriptor branches are empty, so
    ''' edits to those columns stay in the grid and are never saved.
    ''' </summary>
    Private Sub GridEX1_CellUpdated(ByVal sender As System.Object, ByVal e As ColumnActionEventArgs)
        Try
            If (TypeOf (e.Column.Tag) Is CustomEntityFieldDescriptor) Then

                'Let's find which Subentity is selected and edit it.
                Dim oSubEntity As Act.Framework.CustomEntities.CustomSubEntity
                ' The current row's record GUID column identifies the sub-entity. An empty or
                ' malformed value makes New Guid throw, which reaches the catch and shows the
                ' message.
                oSubEntity = CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(Me.GridEX_CustomTables.GetRow(Me.GridEX_CustomTables.Row).DataRow(Me.RecordGUIDColumnKey).ToString), Me.ChildEntityManager)


                ' If no sub-entity matches the GUID, the edit is dropped without notice.
                If Not oSubEntity Is Nothing Then
                    Dim descriptor As CustomEntityFieldDescriptor
                    descriptor = e.Column.Tag
                    ' The grid's current value for the column is copied into the entity, and
                    ' Update saves it.
                    descriptor.SetValue(oSubEntity, Me.GridEX_CustomTables.GetValue(e.Column))
                    oSubEntity.Update()
                End If
            ElseIf (TypeOf (e.Column.Tag) Is ActivityFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is ContactFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is CompanyFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is GroupFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is OpportunityFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is MutableEntityFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is Act.Framework.Notes.NoteFieldDescriptor) Then

            ElseIf (TypeOf (e.Column.Tag) Is Act.Framework.Histories.HistoryFieldDescriptor) Then

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Unknown ACT! field: " + e.Column.Key + vbCr & "Can not update at this time.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            LogError.Write(ex, "GridEX1_CellUpdated")
        End Try
    End Sub

    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs)
        Try
            ' IndexOf looks for the uppercased key anywhere in the combined string, so a key that
            ' is only part of either name also matches. A key that is not found exits early.
            If "ISCLEARED,ISPRIVATE".IndexOf(e.Column.Key.ToUpper) = -1 Then Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_CellValueChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Existing format conditions are replaced only after the whole rule file has been read,
    ''' converted and sorted.
    ''' </summary>
    Private Sub RefreshColors(ByVal ColorFilename As String)
        Try
            'Merge the changes into a temp dataset

            'using new GridExFunctions for color rule - will update with ColorToBack colors.
            Dim oDSFilesColors As New Rules
            ' The rows are cleared before ReadXml so the typed Rules dataset starts empty.
            oDSFilesColors.Tables("Rules").Rows.Clear()
            oDSFilesColors.ReadXml(ColorFilename)

            Dim myRules As New ArrayList
            Dim oDR As DataRow
            For Each oDR In oDSFilesColors.Tables("Rules").Rows
                Try
                    ' Each rule row becomes a format condition for this grid. A row that fails to
                    ' convert is skipped, and the remaining rows are still processed.
                    myRules.Add(GridExFunctions.GridExBaseCon(Me.GridEX_CustomTables, oDR, 0))
                Catch ex As Exception
                    ' The row is marked disabled in the in-memory dataset only; nothing here
                    ' writes it back to the file.
                    oDR("isEnabled") = False
                    oDR.AcceptChanges()
                    ' Column2 names the rule in the message, and "unknown" is shown when that
                    ' value is DBNull.
                    If oDR("Column2") Is System.DBNull.Value Then
                        MessageBox.Show("Could not apply color rule: unknown.", "Color Rule", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Could not apply color rule: " + oDR("Column2") + ".", "Color Rule", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Continue For
                End Try
            Next

            'sort the rules
            Dim ascii As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo

            ' Sorting with the invariant culture and StringSort gives the same condition order on
            ' every machine, whatever its regional settings.
            Dim cSort As New Sorting.ColumnKeySort(ascii, Globalization.CompareOptions.StringSort)
            myRules.Sort(cSort)

            If Not GridEX_CustomTables.RootTable Is Nothing Then
                ' The old conditions are cleared first, so calling RefreshColors again replaces
                ' the rules rather than adding them twice.
                GridEX_CustomTables.RootTable.FormatConditions.Clear()
                Dim oMyCon As GridExFunctions.myGridEXFormatCondition
                For Each oMyCon In myRules
                    Try
                        If oMyCon.Enabled Then
                            If oMyCon.Value1 IsNot Nothing Then
                                ' An IsNull rule whose Value1 is blank is skipped. Disabled rules,
                                ' and rules whose Value1 is Nothing, are also not added.
                                If oMyCon.ConditionOperator = ConditionOperator.IsNull And oMyCon.Value1.ToString.Trim = String.Empty Then
                                    'do nothing
                                Else
                                    GridEX_CustomTables.RootTable.FormatConditions.Add(oMyCon)
                                End If
                            End If

                        End If

                    Catch ex As Exception

                        ' These two exact message texts are dropped silently. The match is on the
                        ' message string, so any other wording is logged.
                        Select Case ex.Message
                            Case "Value does not fall within the expected range."
                            Case "Collection was modified; enumeration operation may not execute." 'ignore this error This is a sort error meaning that 
                            'underlying dataSet has updated while we r sorting the format conditions. Don't need to throw this error
                            Case Else
                                LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                        End Select

                    End Try

                Next
            End If

        Catch ex As Exception
            ' The outer handler ignores the same collection-modified message and logs any other
            ' error together with the color file name.
            If ex.Message = "Collection was modified; enumeration operation may not execute." Then   'ignore this error This is a sort error meaning that underlying dataset has updated while we r sorting the format conditions. Don't need to throw this error
            Else
                LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
            End If
        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
