' Implements the menu, toolbar and grid-layout handling for a task-list user control built on a
' GridEX grid and a UI command manager. Most command clicks go through
' UiCommandManager1_CommandClick, which picks an action by command key and then saves preferences.
' The layout methods load grid layouts from, or save them to, XML files whose folder and names
' come from PreferencesTLP. The filter commands share the mnuFilterOff command between two
' handlers: one switches the filter row and the other clears the filters. The export handlers
' first check a host feature permission. They then choose an exporter according to whether any
' child-table column is visible, and open the resulting file through COM automation.
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Features
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.ToolbarFunctions

Partial Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Compares e.Command.Key with each menu key in turn, and the first match wins. Several keys
    ''' lead to the same action: QueryPanel for both query keys, OpenAbout for four option and about
    ''' keys, and OpenHelp for three help keys. A key that matches nothing does no action, but it
    ''' still reaches SavePreferences, because that call sits after the whole If chain.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim strCommandKey As String = e.Command.Key
        If strCommandKey = mnuQuery.Key Then
            QueryPanel()
        ElseIf strCommandKey = mnuColor3.Key Then
            ShowColorRules(0, 0)
        ElseIf strCommandKey = mnuQueryNew.Key Then
            QueryPanel()
        ElseIf strCommandKey = mnuQueryManage.Key Then
            QueryManage()
        ElseIf strCommandKey = mnuQuerySave.Key Then
            QuerySave()
        ElseIf strCommandKey = mnuQueryClear.Key Then
            QueryClear()
        ElseIf strCommandKey = mnuQueryFilterRow.Key Then
            FilterRow()
        ElseIf strCommandKey = mnuAttachToContact.Key Then
            AttachToContacts()
        ElseIf strCommandKey = mnuAttachToCompanies.Key Then
            AttachToCompanies()
        ElseIf strCommandKey = mnuAttachToGroups.Key Then
            AttachToGroups()
        ElseIf strCommandKey = mnuAttachToProject.Key Then
            AttachToProject()
        ElseIf strCommandKey = mnuAttachtoUnattach.Key Then
            AttachToProjectUnattach()
        ElseIf strCommandKey = mnuDocumentsOpen.Key Then
            OpenDialogPrint(0)
        ElseIf strCommandKey = mnuDocumentsAdd.Key Then
            ' The Open command passes 0 and this branch passes -1, so the argument is what tells
            ' OpenDialogPrint whether to open a document or add one.
            OpenDialogPrint(-1) 'Add as new document
        ElseIf strCommandKey = mnuDocuments.Key Then
            Dim blSavePrefs As Boolean = True
            If blSavePrefs Then
                OpenDialogPrint(0)
            Else
                ManageDocuments()
            End If
        ElseIf strCommandKey = mnuColumns1.Key OrElse strCommandKey = mnuColumnsCustomize.Key OrElse strCommandKey = ACT_Customize_columns2.Key Then
            ' Three different commands (the column menu, Customize and the customize-columns
            ' toolbar button) all open the same field chooser.
            GridExShowFields()
        ElseIf strCommandKey = mnuColumnSetNew.Key Then
            ' Passes True here, while mnuSelectLayout_Click opens the same layout dialog with
            ' False.
            OpenSelectLayouts(True)
        ElseIf strCommandKey = mnuColumnSetSave.Key Then
            SavePreferencesMessage(True)
        ElseIf strCommandKey = mnuOptions1.Key Then
            OpenAbout()
        ElseIf strCommandKey = mnuOptions_General.Key Then
            OpenAbout()
        ElseIf strCommandKey = mnuAbout.Key OrElse strCommandKey = mnuAbout1.Key Then
            OpenAbout()

        ElseIf strCommandKey = mnuHelp.Key OrElse strCommandKey = mnuHelp1.Key Then
            OpenHelp()

        ElseIf strCommandKey = mnuHelpInteractive.Key Then
            OpenHelp()
        ElseIf strCommandKey = mnuHelpPDF.Key Then
            OpenHelpPDF()
        ElseIf strCommandKey = mnuHelpForum.Key Then
            ' Process.Start hands the web address to the shell, which opens it with the default
            ' browser. It is not wrapped in a Try, so a shell failure propagates out of this
            ' handler.
            System.Diagnostics.Process.Start("http://www.addonforum.example/ACTAddonForum/")

        ElseIf strCommandKey = mnuAppearance.Key Then
            OpenAppearance()
        ElseIf strCommandKey = mnuACT_editMode.Key Then
            ToggleEditMode()
        ElseIf strCommandKey = mnuACT_TagMode.Key Then
            ToggleTagMode()
        ElseIf strCommandKey = mnuChange.Key Then
            openReplace()
        ElseIf strCommandKey = mnuACT_Reschedule.Key OrElse strCommandKey = Reschedule_Calendar.Key Then
            OpenReschedule()
        ElseIf strCommandKey = mnuACT_ReAssignUser.Key Then
            OpenReassign()
        ElseIf strCommandKey = mnuMapIt.Key Then
            OpenMapit()
        End If
        ' Runs after every command, whichever branch was taken, so preferences are persisted even
        ' when no branch matched.
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Adds a child table under the grid's root table, bound to the "ParenttoChild" data member.
    ''' The table carries two hidden key columns, for the parent id and the activity id, which link
    ''' child rows to their parent. It then fills in columns from the host's field descriptors and
    ''' sets header display for the first child table. Any exception is logged and swallowed, so the
    ''' grid may be left partly configured.
    ''' </summary>
    Private Sub CreateChildRootTable(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim colParentId As Janus.Windows.GridEX.GridEXColumn
            Dim colActivityID As Janus.Windows.GridEX.GridEXColumn
            Dim parentTable As Janus.Windows.GridEX.GridEXTable = New Janus.Windows.GridEX.GridEXTable()
            ' The table is attached to the grid before its DataMember and columns are set. Later
            ' code reaches it as ChildTables(0), which is this table only when the root table had
            ' no child tables before.
            mGrid.RootTable.ChildTables.Add(parentTable)
            parentTable.DataMember = "ParenttoChild"
            colParentId = New Janus.Windows.GridEX.GridEXColumn()
            colParentId.DataMember = "ParentID"
            colParentId.Visible = False
            ' Hiding the column from the field chooser keeps users from making the key column
            ' visible. The same is done for the activity id column below.
            colParentId.ShowInFieldChooser = False
            parentTable.Columns.Add(colParentId)
            colActivityID = New Janus.Windows.GridEX.GridEXColumn()
            colActivityID.DataMember = "ACTIVITY ActivityId"
            colActivityID.Visible = False
            colActivityID.ShowInFieldChooser = False
            parentTable.Columns.Add(colActivityID)
            ' Columns built from the host framework's field descriptors are added to the control's
            ' activities grid. The two False flags are passed through to that helper unchanged.
            Gallanex.Common.Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, False, False)

            ' Headers are not repeated in the grid as a whole or in the child table. Column
            ' headers are switched on for the child table, so each expanded group of child rows
            ' shows one header row.
            mGrid.RepeatHeaders = InheritableBoolean.False
            mGrid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            mGrid.RootTable.ChildTables(0).RepeatHeaders = InheritableBoolean.False
        Catch ex As Exception
            LogError.Write(ex, "CreateChildRootTable")
        End Try
    End Sub
    ''' <summary>
    ''' Create layout to use if they select  'Enable Resolver
    ''' </summary>
    ''' <param name="mGrid"></param>
    ''' <remarks></remarks>
    Friend Sub CreateBaseLayoutContacts(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        ' Loads the factory base layout for the contact table into mGrid. It then arranges six
        ' contact columns in the first child table, making them visible at positions 0 through 5
        ' with fixed widths and tagging them TBL_CONTACT. Finally it saves the result as the
        ' contacts base layout file. Child columns that match none of the six data members keep
        ' whatever state the factory layout gave them.
        Dim column As Janus.Windows.GridEX.GridEXColumn
        Dim mIndex As Integer
        Dim strDataMember As String
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, String.Empty, mGrid, HostFramework, String.Empty, ACTData.ACTTableName.ACTContact, EntityManagerProject)
            If mGrid.RootTable.ChildTables.Count <> 0 Then
                ' Walks the child columns by display position rather than by collection index, and
                ' reads each column's DataMember to decide what to change.
                For mIndex = 0 To mGrid.RootTable.ChildTables(0).Columns.Count - 1
                    column = mGrid.RootTable.ChildTables(0).Columns.GetColumnInPosition(mIndex)
                    strDataMember = column.DataMember
                    ' For example, the CATEGORY column moves to the leftmost position 0 with width
                    ' 140, and COMPANYNAME goes next at position 1 with width 200.
                    If strDataMember = "TBL_CONTACT.CATEGORY" Then
                        column.Visible = True
                        column.Position = 0
                        column.Width = 140
                        column.Tag = "TBL_CONTACT"
                    ElseIf strDataMember = "TBL_CONTACT.COMPANYNAME" Then
                        column.Visible = True
                        column.Position = 1
                        column.Width = 200
                        column.Tag = "TBL_CONTACT"

                    ElseIf strDataMember = "TBL_CONTACT.FULLNAME" Then
                        column.Visible = True
                        column.Position = 2
                        column.Width = 130
                        column.Tag = "TBL_CONTACT"
                        ' The full name, email and web address columns become Link columns, so
                        ' their cells are drawn as clickable links instead of plain text.
                        column.ColumnType = ColumnType.Link

                    ElseIf strDataMember = "TBL_CONTACT.BUSINESS_PHONE" Then
                        column.Visible = True
                        column.Position = 3
                        column.Width = 200
                        column.Tag = "TBL_CONTACT"

                    ElseIf strDataMember = "TBL_CONTACT.BUSINESS_EMAIL" Then
                        column.Visible = True
                        column.Position = 4
                        column.Width = 250
                        column.Tag = "TBL_CONTACT"

                        column.ColumnType = ColumnType.Link

                    ElseIf strDataMember = "TBL_CONTACT.CONTACTWEBADDRESS" Then
                        column.Visible = True
                        column.Position = 5
                        column.Width = 150
                        column.Tag = "TBL_CONTACT"

                        column.ColumnType = ColumnType.Link
                    End If
                Next
            End If

            ' The save runs even when the grid has no child tables. In that case the contacts base
            ' layout file is just a copy of the factory layout that was loaded.
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, mGrid)
        Catch ex As Exception
            LogError.Write(ex, "CreateBaseLayoutContacts")
        End Try
    End Sub
    ''' <summary>
    ''' Create the standard layout and save so user can return.
    ''' </summary>
    ''' <param name="mGrid"></param>
    ''' <remarks></remarks>
    Friend Sub CreateBaseLayout(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        ' The first call, when no factory layout file exists yet, writes the current grid as the
        ' factory layout. Every later call writes to the ordinary base layout file instead, so the
        ' factory snapshot is written only once and is never overwritten here.
        If Not Io.File.Exists(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory) Then
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, mGrid)
        Else
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayout, mGrid)
        End If
    End Sub

    Private Sub CreateDefaultLookups()

        Dim mStream As System.IO.FileStream
        Dim mStreamWriter As System.IO.StreamWriter
        ' Writes a fixed lookup file named "Edit Date WithinLast 7.qry" to the lookup folder.
        ' FileMode.Create replaces any existing file of that name. There is no Try, so an IO error
        ' here propagates to the caller.
        mStream = New System.IO.FileStream(PreferencesTLP.AppLookupFolder & "Edit Date WithinLast 7.qry", IO.FileMode.Create, IO.FileAccess.Write)
        mStreamWriter = New System.IO.StreamWriter(mStream)
        mStreamWriter.WriteLine("<?xml version='1.0' encoding='utf-8'?>")
        mStreamWriter.WriteLine("<lookups>")
        mStreamWriter.WriteLine("  <lookup>")
        mStreamWriter.WriteLine("    <criteria>")
        mStreamWriter.WriteLine("      <criteriaItem>")
        ' The column id is written as given, next to the table and column names it goes with.
        mStreamWriter.WriteLine("        <columnId>9a9c9cf0-778e-4c69-a4b9-fab4f98ab021</columnId>")
        mStreamWriter.WriteLine("        <tableName>TBL_CONTACT</tableName>")
        mStreamWriter.WriteLine("        <columnName>EDITDATE</columnName>")
        mStreamWriter.WriteLine("        <tableDisplayName>Contact</tableDisplayName>")
        mStreamWriter.WriteLine("        <columnDisplayName>Edit Date</columnDisplayName>")
        mStreamWriter.WriteLine("        <domain>DateTime</domain>")
        ' Together with the value 7 below, this criterion matches contacts whose EDITDATE falls
        ' within the last 7 units of the lookup's date domain.
        mStreamWriter.WriteLine("        <operator>WithinLast</operator>")
        mStreamWriter.WriteLine("        <leftParentheses>0</leftParentheses>")
        mStreamWriter.WriteLine("        <rightParentheses>0</rightParentheses>")
        mStreamWriter.WriteLine("        <values>")
        mStreamWriter.WriteLine("          <value type='string'>")
        mStreamWriter.WriteLine("            <dataItem><![CDATA[7]]></dataItem>")
        mStreamWriter.WriteLine("          </value>")
        mStreamWriter.WriteLine("        </values>")
        ' "End" as the logical operator marks this as the last, and only, criterion in the list.
        mStreamWriter.WriteLine("        <logicalOperator>End</logicalOperator>")
        mStreamWriter.WriteLine("      </criteriaItem>")
        mStreamWriter.WriteLine("    </criteria>")
        mStreamWriter.WriteLine("  </lookup>")
        mStreamWriter.WriteLine("</lookups>")
        ' Closing the StreamWriter flushes the buffered text and also closes the FileStream under
        ' it.
        mStreamWriter.Close()
    End Sub

    ''' <summary>
    ''' Toggles the grid filter row. mnuFilterOff is also handled by mnuFilterOff_Click, so clicking
    ''' it both turns the filter row off and removes the filters.
    ''' </summary>
    Private Sub mnuFilter_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilterOff.Click, mnuACT_Filter_Task_list.Click, mnuFilter2.Click
        ' If the filter row is already automatic, any of the three wired commands turns it off.
        ' Otherwise only a command other than mnuFilterOff turns it on, so the Off command can
        ' never enable it. The yellow background and the instruction text are set again each time
        ' the row is switched on.
        Try
            If (usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic) Then
                usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
            ElseIf e.Command.Key <> mnuFilterOff.Key Then
                usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.Yellow
                usrGridEXActivities.GridExActivities.BuiltInTexts.Item(GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuFilter_Click")
        End Try
    End Sub

    Private Sub uiCommandManager1_CustomizeDialogShown(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.DialogEventArgs) Handles UiCommandManager1.CustomizeDialogShown
        Try
            ' The toolbar layout is saved when the customize dialog appears, which means the file
            ' holds the state from before the user's changes in that dialog.
            ToolbarSaveLayout(PreferencesTLP.xmlFileNameToolbarLayout, Me.UiCommandManager1)
        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CustomizeDialogShown")
        End Try
    End Sub
    ''' <summary>
    ''' Only the command keyed "COLOR" is handled, and the chosen color is applied only when the
    ''' grid has a current row. Row is -1 when there is none, so nothing is colored in that case.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged

        Dim sCommand As String = e.Command.Key

        If sCommand = "COLOR" Then
            If Me.usrGridEXActivities.GridExActivities.Row > -1 Then
                usrGridEXActivities.GridExActivities_ApplyColor(e.Command.ControlValue)
            End If
        End If
    End Sub


    Private Sub Menu_popup(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is accessed late-bound, so it must expose a Commands collection that contains
        ' a "COLOR" item, or the call fails at run time. Each popup resets that picker to black.
        sender.Commands.item("COLOR").ControlValue = Color.Black
    End Sub
    Private Sub AutomaticColorsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The context menu is closed first, and then the picker's color is set to white.
        ContextMenuACT.Close()
        Dim thisPickerItem As Janus.Windows.EditControls.UIColorPicker = CType(sender, Janus.Windows.EditControls.UIColorPicker)
        thisPickerItem.SelectedColor = Color.White
    End Sub
    Private Sub MoreColorsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ContextMenuACT.Close()
        Dim thisPickerItem As Janus.Windows.EditControls.UIColorPicker = CType(sender, Janus.Windows.EditControls.UIColorPicker)
        ' The dialog opens on the picker's current color. If the dialog is cancelled, the picker
        ' keeps its previous color.
        ColorDialog1.Color = thisPickerItem.SelectedColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            thisPickerItem.SelectedColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub mnuACT_ExportTo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2Other.Click
        ' This handler and mnuExport2Other_Click each call GridExExportClick. Their names are the
        ' reverse of the commands they handle, but both commands end up in the same export dialog.
        GridExExportClick()
    End Sub

    Friend Sub mnuExport2Excel_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2Excel.Click
        Try
            ' When the export-to-Excel feature is not allowed, the user sees a message and the
            ' method returns at once. The grid is left untouched and RefreshTaskListPlus is not
            ' called.
            If HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Removing the root table's format conditions means this export carries no conditional
            ' coloring. The "with color" handler skips this step, which is the only difference in
            ' the exported grid.
            Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()
            Dim blChildrenVisible As Boolean
            'for now blChildrenVisible is initialized to false. That means all bound columns are listed (remove this line for
            'true GridEx Style all listed)
            blChildrenVisible = False
            ' The inner Try leaves early when there are no child tables, so the flag stays False.
            ' The first visible child column sets it True. For example, if only the hidden key
            ' columns exist, the flag stays False and the HTML exporter is used. If a child
            ' FULLNAME column is visible, the GridEX exporter is used so the child rows are
            ' included.
            Try
                If Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count = 0 Then Exit Try
                Dim c As GridEXColumn
                For Each c In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                    If c.Visible Then
                        blChildrenVisible = True
                        Exit For
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
            End Try

            ' The export always targets export.xls in My Documents, so each export overwrites the
            ' last one. Both exporters return the path that is actually checked and opened
            ' afterwards.
            Dim pathnname = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"
            If blChildrenVisible Then
                pathnname = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(Me.usrGridEXActivities.GridExActivities, pathnname)
            Else
                pathnname = ExportToHTML(Me.usrGridEXActivities.GridExActivities, pathnname)
            End If

            'After saving, open the file with IO function but first check the text file was created.
            If System.IO.File.Exists(pathnname) Then
                Dim oxl As Object
                ' Starts the spreadsheet application through late-bound COM automation, opens the
                ' exported file and shows the window to the user.
                oxl = CreateObject("Excel.Application")
                oxl.Workbooks.Open(pathnname)
                oxl.Visible = True
                ' I found it necessary to set the object to nothing or the second-time use
                ' errored (would not allow another set of columns to be added for childtable)
                'added back for child export (had to remove to solve an export problem!)
                oxl = Nothing
            End If
        Catch ex As System.Exception
            ' This message is shown for any exception in the outer Try, whatever its cause. A
            ' common cause is the previous export.xls still being open and locked.
            MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
        End Try
        ' Runs after both a successful export and a caught error, but not after a permission
        ' denial, because that path leaves with Exit Sub.
        RefreshTaskListPlus()
    End Sub

    ''' <summary>
    ''' Follows the same steps as mnuExport2Excel_Click, with three differences. It keeps the root
    ''' format conditions so their colors are exported, it only logs errors instead of showing a
    ''' message, and it does not refresh the task list afterwards.
    ''' </summary>
    Friend Sub mnuExport2Excelwithcolor_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2ExcelColor.Click

        Try
            If HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim blChildrenVisible As Boolean
            'for now blChildrenVisible is initialized to false. That means all bound columns are listed (remove this line for
            'true GridEx Style all listed)
            blChildrenVisible = False
            Try
                ' If there are no child tables, this leaves the inner Try with the flag still
                ' False, so the HTML exporter is chosen below.
                If Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count = 0 Then Exit Try
                Dim c As GridEXColumn
                For Each c In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                    If c.Visible Then
                        blChildrenVisible = True
                        Exit For
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
            End Try

            Dim pathnname = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"
            If blChildrenVisible Then
                pathnname = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(Me.usrGridEXActivities.GridExActivities, pathnname)
            Else
                pathnname = ExportToHTML(Me.usrGridEXActivities.GridExActivities, pathnname)
            End If

            'After saving, open the file with IO function but first check the text file was created.
            If Io.File.Exists(pathnname) Then
                Dim oxl As Object
                oxl = CreateObject("Excel.Application")
                oxl.Workbooks.Open(pathnname)
                oxl.Visible = True
                ' I found it necessary to set the object to nothing or the second-time use
                ' errored (would not allow another set of columns to be added for childtable)
                'added back for child export (had to remove to solve an export problem!)
                oxl = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuExport2Excelwithcolor_Click")
        End Try
    End Sub
    Friend Sub mnuExport2Other_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_ExportTo.Click

        GridExExportClick()

    End Sub

    Private Sub mnuRefreshTasks_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuRefreshTasks.Click
        RefreshTaskListPlus()
    End Sub

    Private Sub mnuSelectLayout_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnSetManager1.Click
        ' The column menu is collapsed before the layout dialog opens, so the dropdown does not
        ' stay open behind the dialog.
        mnuColumns1.Collapse()
        OpenSelectLayouts(False)
    End Sub

    Private Sub mnuFilterOff_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilterOff.Click
        Try
            ' Clears the filter conditions. The same click also runs mnuFilter_Click, which
            ' turns the filter row off.
            Me.usrGridEXActivities.GridExActivities.RemoveFilters()
        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:mnuFilterOff_Click")
        End Try

    End Sub

    Private Sub mnuTaskRules_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuTaskRules.Click
        ' Opens the lookup rules with an empty name and both numeric arguments set to 0.
        ShowLookupRules("", 0, 0)
    End Sub

    Private Sub mnuSort_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSort.Click
        GridExShowSort()
    End Sub
    Private Sub mnuGroupBy_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuGroupBy.Click
        GridExShowGroupBy()
    End Sub
End Class
