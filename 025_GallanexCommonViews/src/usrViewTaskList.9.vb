' Handles the task list control's toolbar, menu and colour-picker commands, mostly by passing each
' one to helpers defined elsewhere in the partial class. UiCommandManager1_CommandClick routes
' most commands by key and then saves preferences. Other commands have their own Click handlers,
' and some keys are routed both ways. Layout code adds a child table to a grid, writes a contacts
' base layout from the factory layout file, and writes a default lookup query file to disk. The
' export handlers check the host's export permission and choose an exporter by whether the first
' child table has visible columns. They then open the result in Excel through late-bound COM, and
' most errors are written to LogError and not rethrown.
#Region " Imports "

Imports Gallanex.Common.Classes.API
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports act.shared

Imports gcalendar.views
Imports Janus.Windows.UI.Dock
Imports Janus.Printing
Imports System.Security.Policy
Imports System.Xml
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Data

Imports System.Runtime.InteropServices
Imports Janus.Windows.TaskList
Imports Gallanex.Common.DocEngine.Document
Imports Gallanex.Common.Dashboards

#End Region

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " UI Buttons Click "

    ''' <summary>
    ''' Dispatches on the clicked command's key. Keys joined by commas in one Case share an action,
    ''' and a key matching no Case does nothing here but still reaches SavePreferences at the end.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick


        Dim key As String = e.Command.Key

        Select Case key

            Case mnuQuery.Key
                QueryPanel()
            Case mnuColor3.Key
                ShowColorRules(0, 0)
            Case mnuQueryNew.Key
                QueryPanel()
            Case mnuQueryManage.Key
                QueryManage()
            Case mnuQuerySave.Key
                QuerySave()
            Case mnuQueryClear.Key
                QueryClear()
            Case mnuQueryFilterRow.Key
                FilterRow()
            Case mnuAttachToContact.Key
                AttachToContacts()
            Case mnuAttachToCompanies.Key
                AttachToCompanies()
                'attach and detach groups 
            Case mnuAttachToGroups.Key
                AttachToGroups()
            Case mnuAttachToProject.Key
                AttachToProject()
            Case mnuAttachtoUnattach.Key
                AttachToProjectUnattach()
            Case mnuDocumentsOpen.Key
                ' mnuDocumentsOpen and mnuDocuments both pass 0 while mnuDocumentsAdd passes -1,
                ' so the two open commands take the same path.
                OpenDialogPrint(0)
            Case mnuDocumentsAdd.Key
                OpenDialogPrint(-1)


            Case mnuDocuments.Key
                OpenDialogPrint(0)
            Case mnuColumns1.Key, mnuColumnsCustomize.Key, ACT_Customize_columns2.Key
                GridExShowFields()
            Case mnuColumnSetNew.Key
                OpenSelectLayouts(True)
            Case mnuColumnSetSave.Key
                SavePreferencesMessage(True)
            Case mnuOptions1.Key
                OpenAbout()
            Case mnuOptions_General.Key
                OpenAbout()

            Case mnuAbout.Key, mnuAbout1.Key
                OpenAbout()
            Case mnuHelp.Key, mnuHelp1.Key
                OpenHelp()
            Case mnuHelpInteractive.Key
                OpenHelp()
            Case mnuHelpPDF.Key
                OpenHelpPDF()
            Case mnuHelpForum.Key
                ' Process.Start given an address string hands it to the system's default handler
                ' for that scheme. Nothing here catches its exceptions, so a failure leaves this
                ' handler before SavePreferences runs.
                System.Diagnostics.Process.Start("http://www.addonforum.example/ACTAddonForum/")
            Case mnuAppearance.Key
                OpenAppearance()
            Case mnuACT_editMode.Key
                ToggleEditMode()
            Case mnuACT_TagMode.Key
                ToggleTagMode()
            Case mnuChange.Key
                openReplace()
            Case mnuACT_Reschedule.Key, Reschedule_Calendar.Key
                OpenReschedule()
            Case mnuACT_ReAssignUser.Key
                OpenReassign()
            Case mnuMapIt.Key
                OpenMapit()

        End Select


        ' Runs after every command click whichever Case matched, so preferences are saved even for
        ' keys this Select ignores.
        SavePreferences()

    End Sub

#End Region


#Region " Uses grid.rootTable.childTables "

    ''' <summary>
    ''' addes the child parent relationship
    ''' </summary>
    ''' <param name="mGrid"></param>
    ''' <remarks></remarks>
    Private Sub CreateChildRootTable(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        ' Any exception is logged and swallowed, and whatever was already added stays in place.
        ' For example, a failure while adding field-descriptor columns leaves the child table
        ' attached to the root.
        Try
            'define the child that will be used for parent/child relationship
            'look in taskrules form

            Dim childTable As New Janus.Windows.GridEX.GridEXTable
            Dim colPA As Janus.Windows.GridEX.GridEXColumn
            Dim colACT As Janus.Windows.GridEX.GridEXColumn
            ' The table is attached to the root before its DataMember and columns are set, so it
            ' remains attached even if later setup fails.
            mGrid.RootTable.ChildTables.Add(childTable)

            childTable.DataMember = "ParenttoChild"
            'default inserted fields -parentid, activityid

            colPA = New Janus.Windows.GridEX.GridEXColumn
            ' Kept bound to its data member but hidden and excluded from the field chooser, so
            ' users cannot bring it into view.
            colPA.DataMember = "ParentID"
            colPA.Visible = False
            colPA.ShowInFieldChooser = False
            childTable.Columns.Add(colPA)

            colACT = New Janus.Windows.GridEX.GridEXColumn
            ' Hidden and excluded from the field chooser in the same way as ParentID.
            colACT.DataMember = "ACTIVITY ActivityId"
            colACT.Visible = False
            colACT.ShowInFieldChooser = False
            childTable.Columns.Add(colACT)

            ' Column definitions come from the host's field descriptors and are added to this
            ' control's activities grid, whichever grid was passed in as mGrid.
            Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, False, False)
            mGrid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False

            ' Index 0 is the table added above only when the root had no child tables before this
            ' call.
            mGrid.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            mGrid.RootTable.ChildTables(0).RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False


        Catch ex As Exception
            LogError.Write(ex, "CreateChildRootTable")
        End Try

    End Sub

#End Region


#Region " ISGRIDSETUP - TEXBOX DESCRIPTION AND PRE GRID DBA BELOW "

    ''' <summary>
    ''' Loads the factory layout into mGrid, then gives six contact columns of the first child table
    ''' fixed positions 0 to 5, widths and visibility. The result is saved as the contacts base
    ''' layout file.
    ''' </summary>
    Friend Sub CreateBaseLayoutContacts(ByVal mGrid As Janus.Windows.GridEX.GridEX)


        Try
            GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, String.Empty, mGrid, Me.HostFramework, String.Empty, ACTData.ACTTableName.tbl_activity, Me.EntityManagerProject)

            ' Count is converted to Boolean, so any nonzero count enters the loop. With no child
            ' tables nothing is adjusted, but the factory layout is still saved under the contacts
            ' file name.
            If mGrid.RootTable.ChildTables.Count Then
                Dim intCounter As Integer
                Dim udfx As Janus.Windows.GridEX.GridEXColumn
                For intCounter = 0 To mGrid.RootTable.ChildTables(0).Columns.Count - 1
                    'for each column recorded
                    udfx = mGrid.RootTable.ChildTables(0).Columns.GetColumnInPosition(intCounter)
                    ' Columns whose DataMember matches none of these cases keep what the factory
                    ' layout gave them. FULLNAME, BUSINESS_EMAIL and CONTACTWEBADDRESS are also
                    ' made link columns.
                    Select Case udfx.DataMember
                        Case "TBL_CONTACT.CATEGORY"
                            udfx.Visible = True
                            udfx.Position = 0
                            udfx.Width = 140
                            udfx.Tag = "TBL_CONTACT"
                        Case "TBL_CONTACT.COMPANYNAME"
                            udfx.Visible = True
                            udfx.Position = 1
                            udfx.Width = 200
                            udfx.Tag = "TBL_CONTACT"
                        Case "TBL_CONTACT.FULLNAME"
                            udfx.Visible = True
                            udfx.Position = 2
                            udfx.Width = 130
                            udfx.Tag = "TBL_CONTACT"
                            udfx.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                        Case "TBL_CONTACT.BUSINESS_PHONE"
                            udfx.Visible = True
                            udfx.Position = 3
                            udfx.Width = 200
                            udfx.Tag = "TBL_CONTACT"
                        Case "TBL_CONTACT.BUSINESS_EMAIL"
                            udfx.Visible = True
                            udfx.Position = 4
                            udfx.Width = 250
                            udfx.Tag = "TBL_CONTACT"
                            udfx.ColumnType = Janus.Windows.GridEX.ColumnType.Link

                        Case "TBL_CONTACT.CONTACTWEBADDRESS"
                            udfx.Visible = True
                            udfx.Position = 5
                            udfx.Width = 150
                            udfx.Tag = "TBL_CONTACT"
                            udfx.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                    End Select
                Next
            End If

            ' Reached only if loading and the adjustments above raised no exception; otherwise the
            ' error is logged and no contacts layout file is written.
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, mGrid)

        Catch ex As Exception
            LogError.Write(ex, "CreateBaseLayoutContacts")
        End Try


    End Sub

    ''' <summary>
    ''' If the factory file is missing, only that file is written. If it exists, only the base
    ''' layout is written from the current grid.
    ''' </summary>
    Friend Sub CreateBaseLayout(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        'add facory setting 1x
        If Not System.IO.File.Exists(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory) Then

            'SaveLayouts for Users after Factory settings loaded fields
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, mGrid)

        Else
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayout, mGrid)
        End If

    End Sub


    ''' <summary>
    ''' Writes a lookup file holding a single criterion: contact edit date within the last 7, with
    ''' the 7 stored as CDATA text, no parentheses and logical operator End.
    ''' </summary>
    Private Sub CreateDefaultLookups()

        ' FileMode.Create truncates an existing file, so each call replaces any earlier contents
        ' of this lookup.
        Dim fs1 As New IO.FileStream(PreferencesTLP.AppLookupFolder & "Edit Date WithinLast 7.qry", IO.FileMode.Create, IO.FileAccess.Write)
        ' A StreamWriter built without an encoding writes UTF-8, which matches the encoding named
        ' in the XML declaration.
        Dim writer As New System.IO.StreamWriter(fs1)

        writer.WriteLine("<?xml version='1.0' encoding='utf-8'?>")
        writer.WriteLine("<lookups>")
        writer.WriteLine("  <lookup>")
        writer.WriteLine("    <criteria>")
        writer.WriteLine("      <criteriaItem>")
        writer.WriteLine("        <columnId>9a9c9cf0-778e-4c69-a4b9-fab4f98ab021</columnId>")
        writer.WriteLine("        <tableName>TBL_CONTACT</tableName>")
        writer.WriteLine("        <columnName>EDITDATE</columnName>")
        writer.WriteLine("        <tableDisplayName>Contact</tableDisplayName>")
        writer.WriteLine("        <columnDisplayName>Edit Date</columnDisplayName>")
        writer.WriteLine("        <domain>DateTime</domain>")
        writer.WriteLine("        <operator>WithinLast</operator>")
        writer.WriteLine("        <leftParentheses>0</leftParentheses>")
        writer.WriteLine("        <rightParentheses>0</rightParentheses>")
        writer.WriteLine("        <values>")
        writer.WriteLine("          <value type='string'>")
        writer.WriteLine("            <dataItem><![CDATA[7]]></dataItem>")
        writer.WriteLine("          </value>")
        writer.WriteLine("        </values>")
        writer.WriteLine("        <logicalOperator>End</logicalOperator>")
        writer.WriteLine("      </criteriaItem>")
        writer.WriteLine("    </criteria>")
        writer.WriteLine("  </lookup>")
        writer.WriteLine("</lookups>")


        ' Closing the writer flushes the text and closes fs1 as well. There is no Try here, so I/O
        ' exceptions propagate to the caller.
        writer.Close()
    End Sub

    ''' <summary>
    ''' Toggles between the automatic filter row and no filter row. mnuFilterOff is also handled by
    ''' mnuFilterOff_Click, so one click on it runs both handlers; it only turns the filter row off.
    ''' </summary>
    Private Sub mnuFilter_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilterOff.Click, mnuACT_Filter_Task_list.Click, mnuFilter2.Click

        Try
            ' The current mode is checked first. Automatic always switches to None whichever
            ' command was clicked, and any other mode switches to Automatic only when the command
            ' is not mnuFilterOff.
            If Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
            ElseIf e.Command.Key <> mnuFilterOff.Key Then
                Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic

                'filter line
                Me.usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.Yellow
                ' The yellow back colour and prompt text are set only on the switch to Automatic,
                ' and they stay set on the grid after the row is hidden again.
                Me.usrGridEXActivities.GridExActivities.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowMessage) = "Enter lookup text on this line, then hit the 'Enter' key"
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuFilter_Click")

        End Try

    End Sub


    Private Sub uiCommandManager1_CustomizeDialogShown(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.DialogEventArgs) Handles UiCommandManager1.CustomizeDialogShown
        'after customized toolbar need to save toolbar.

        Try
            ' Writes UiCommandManager1's toolbar layout to the file named by
            ' xmlFileNameToolbarLayout, on the event raised when the dialog is shown. Errors are
            ' logged, not shown.
            ToolbarSaveLayout(PreferencesTLP.xmlFileNameToolbarLayout, UiCommandManager1)

        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CustomizeDialogShown")
        End Try
    End Sub


#End Region

#Region "colors button click"
    ''' <summary>
    ''' Reacts only to the command keyed COLOR; value changes on other command controls are ignored.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        Dim key As String = e.Command.Key

        Select Case key

            Case "COLOR"
                ' Row is -1 when the grid has no current row, so no colour is applied then.
                ' ControlValue is passed on untyped to GridExActivities_ApplyColor.
                If usrGridEXActivities.GridExActivities.Row > -1 Then

                    usrGridEXActivities.GridExActivities_ApplyColor(e.Command.ControlValue)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' sender is late-bound, so it must expose Commands with a COLOR item. Resetting the value to
    ''' black each popup lets picking red twice in a row raise a value change each time, while
    ''' picking black itself changes nothing.
    ''' </summary>
    Private Sub Menu_popup(ByVal sender As Object, ByVal e As System.EventArgs)
        'on popup menu set to none
        'needs to be one on form load then popup after click to set back to none
        sender.Commands.item("COLOR").ControlValue = Color.Black
    End Sub

    ''' <summary>
    ''' Closes the context menu first, then sets the picker that raised the event to white. CType
    ''' throws if sender is not a UIColorPicker.
    ''' </summary>
    Private Sub AutomaticColorsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ContextMenuACT.Close()

        Dim button As Janus.Windows.EditControls.UIColorPicker = CType(sender, Janus.Windows.EditControls.UIColorPicker)
        button.SelectedColor = Color.White


    End Sub

    Private Sub MoreColorsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ContextMenuACT.Close()
        Dim button As Janus.Windows.EditControls.UIColorPicker = CType(sender, Janus.Windows.EditControls.UIColorPicker)

        ' The dialog opens on the picker's current colour, and cancelling leaves the picker
        ' unchanged.
        ColorDialog1.Color = button.SelectedColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            button.SelectedColor = ColorDialog1.Color
        End If
    End Sub


#End Region

#Region "grid ex export"

    ''' <summary>
    ''' Handles mnuExport2Other though named for mnuACT_ExportTo, while mnuExport2Other_Click has
    ''' the reverse pairing. Both call GridExExportClick, so either command gives the same result.
    ''' </summary>
    Private Sub mnuACT_ExportTo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2Other.Click

        GridExExportClick()

    End Sub
    
    ''' <summary>
    ''' Checks export permission, clears the root table's format conditions, exports to export.xls
    ''' in My Documents, and opens it in Excel. It ends with RefreshTaskListPlus unless the
    ''' permission check exits early.
    ''' </summary>
    Friend Sub mnuExport2Excel_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2Excel.Click

        Dim mResultFileName As String

        Try

            ' Exit Sub returns from the whole method, so RefreshTaskListPlus at the bottom is
            ' skipped when permission is denied.
            If HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'remove conditional formats
            Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions().Clear()

            'export gridex to excel - catch unformatted text in excel
            Dim bDisplayChildren As Boolean = False

            ' A failure while inspecting child columns is logged here and leaves bDisplayChildren
            ' False, so the HTML path is used.
            Try
                If Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count Then
                    Dim mColumn As Janus.Windows.GridEX.GridEXColumn
                    ' Only the first child table is examined, and one visible column is enough.
                    ' For example, ten hidden columns and one visible column select the GridEX
                    ' exporter.
                    For Each mColumn In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                        If mColumn.Visible = True Then
                            bDisplayChildren = True
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
            End Try

            ' The same fixed path is used on every call, so each export overwrites the previous
            ' one.
            mResultFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"

            If bDisplayChildren = True Then
                'export should be .xls not .xml
                mResultFileName = ExportToExcelGridEXExporter(Me.usrGridEXActivities.GridExActivities, mResultFileName)
            Else
                'export to excel should be .xls  not .xml
                mResultFileName = ExportToHTML(Me.usrGridEXActivities.GridExActivities, mResultFileName)
            End If


            ' The name returned by the exporter is checked, not the path built above. If no file
            ' exists, Excel is not started and no message appears.
            If (System.IO.File.Exists(mResultFileName)) Then
                'export may not have happened because of an existing export.xls open 

                Dim tmpObjExcelApp
                ' Late-bound COM automation needs Excel registered on the machine. The workbook is
                ' left open and visible for the user, and only the local reference is released.
                tmpObjExcelApp = CreateObject("Excel.Application")

                tmpObjExcelApp.Workbooks.Open(mResultFileName)

                tmpObjExcelApp.Visible = True
                tmpObjExcelApp = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "mnuExport2Excel_Click")
            ' Every exception in the outer Try is logged and shown ahead of this message,
            ' including a failure to start Excel or to open the file.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)

        End Try

        ' Runs after the Try whether the export succeeded or failed.
        RefreshTaskListPlus()

    End Sub

    ''' <summary>
    ''' Follows the same flow as mnuExport2Excel_Click, with three differences. Format conditions
    ''' are kept, errors are only logged with no message box, and RefreshTaskListPlus is not called.
    ''' </summary>
    Friend Sub mnuExport2Excelwithcolor_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2ExcelColor.Click

        Dim mResultFileName As String

        Try

            If HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            'export gridex to excel - catch unformatted text in excel
            Dim bDisplayChildren As Boolean = False

            Try
                If Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count Then
                    Dim mColumn As Janus.Windows.GridEX.GridEXColumn
                    For Each mColumn In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                        If mColumn.Visible = True Then
                            bDisplayChildren = True
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
            End Try


            mResultFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"
            If bDisplayChildren = True Then
                'export should be .xls not .xml
                mResultFileName = ExportToExcelGridEXExporter(Me.usrGridEXActivities.GridExActivities, mResultFileName)
            Else
                'export to excel should be .xls  not .xml
                mResultFileName = ExportToHTML(Me.usrGridEXActivities.GridExActivities, mResultFileName)
            End If


            If (System.IO.File.Exists(mResultFileName)) Then

                'export may not have happened because of an existing export.xls open 

                Dim tmpObjExcelApp
                tmpObjExcelApp = CreateObject("Excel.Application")

                tmpObjExcelApp.Workbooks.Open(mResultFileName)

                tmpObjExcelApp.Visible = True
                tmpObjExcelApp = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "mnuExport2Excelwithcolor_Click")
        End Try

    End Sub

    Friend Sub mnuExport2Other_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_ExportTo.Click
        GridExExportClick()
    End Sub

#End Region

#Region "Refresh"

    Private Sub mnuRefreshTasks_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuRefreshTasks.Click
        RefreshTaskListPlus()
    End Sub

    ''' <summary>
    ''' Collapses the columns menu before opening the layout selector, passing False where the new
    ''' column set command passes True.
    ''' </summary>
    Private Sub mnuSelectLayout_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnSetManager1.Click
        mnuColumns1.Collapse()
        OpenSelectLayouts(False)
    End Sub

#End Region

#Region "filter"
    ''' <summary>
    ''' Clears the filters applied to the grid; mnuFilter_Click decides the filter row's mode for
    ''' the same click.
    ''' </summary>
    Private Sub mnuFilterOff_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilterOff.Click

        Try


            Me.usrGridEXActivities.GridExActivities.RemoveFilters()

        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:mnuFilterOff_Click")
        End Try


    End Sub

    Private Sub mnuTaskRules_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuTaskRules.Click

        ShowLookupRules("", 0, 0)

    End Sub
#End Region

#Region "grid sort groupby fields filters"
    Private Sub mnuSort_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSort.Click
        GridExShowSort()
    End Sub
    Private Sub mnuGroupBy_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuGroupBy.Click
        GridExShowGroupBy()
    End Sub

    Private Sub mnuHeader_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHeader.Click
        Try
            Me.usrGridEXActivities.GridExActivities.GroupByBoxVisible = Not Me.usrGridEXActivities.GridExActivities.GroupByBoxVisible

        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuHeader_Click")
        End Try
    End Sub

#End Region


#Region "expand and collapse grid groupby"
    Private Sub mnuExpand_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExpand.Click
        ' Table view expands its groups; any other view expands cards instead.
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView Then
            Me.usrGridEXActivities.GridExActivities.ExpandGroups()
        Else
            Me.usrGridEXActivities.GridExActivities.ExpandCards()
        End If

    End Sub

    Private Sub mnuCollapse_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuCollapse.Click
        If Me.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView Then
            Me.usrGridEXActivities.GridExActivities.CollapseGroups()
        Else
            Me.usrGridEXActivities.GridExActivities.CollapseCards()
        End If
    End Sub

#End Region

#Region "panels"

    Private Sub mnuResetPanels_click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuResetPanels.Click
        ' The factory panel file is chosen by the list view mode name. If it is missing, nothing
        ' is reset and no message is shown.
        If System.IO.File.Exists(PreferencesTLP.xmlFileNamePanelLayoutFactory(EntityViewMode.Listview.ToString)) = True Then

            PanelLoadLayouts(PreferencesTLP.xmlFileNamePanelLayoutFactory(EntityViewMode.Listview.ToString), Me.UiPanelManager1)
            MessageBox.Show("The panels at the bottom of the list have been reset to the default positions.", "Impact - Task List Plus", MessageBoxButtons.OK)
        End If

    End Sub

#End Region

#Region "help and about"
    ''' <summary>
    ''' mnuHelp.Key is also a Case in UiCommandManager1_CommandClick, which calls OpenHelp too.
    ''' </summary>
    Friend Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuHelp.Click
        OpenHelp()
    End Sub

    ''' <summary>
    ''' The body is empty; mnuAbout.Key is a Case in UiCommandManager1_CommandClick, which calls
    ''' OpenAbout.
    ''' </summary>
    Friend Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuAbout.Click
    End Sub
#End Region


End Class
