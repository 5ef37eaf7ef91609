' Part of the UsrViewTaskList user control that reacts to toolbar, menu and button commands for
' the task list grid held in usrGridEXActivities.GridExActivities. One dispatcher maps command
' keys to query, attach, document, layout, help and edit actions, while separate handlers toggle
' the filter row, pick row colours, print, and export the grid to Excel. Other methods build base
' grid layouts and a default lookup file under the folders and file names kept in PreferencesTLP.
' Most handlers catch exceptions and pass them to LogError.Write with a tag naming the handler, so
' a failure is logged rather than shown; the command dispatcher and CreateDefaultLookups have no
' handler of their own.
Option Strict Off
Option Explicit On

#Region "Imports"

Imports System
Imports System.IO
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Data
Imports Janus.Windows.EditControls
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.Ribbon
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Janus
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI
Imports Janus.Design
Imports Janus.Windows.FilterEditor
Imports Microsoft.Win32.TaskScheduler

Imports Act.Framework
Imports Act.Framework.Events
Imports Act.Framework.Interfaces
Imports Act.Framework.Commands
Imports Act.Framework.Features
Imports Act.UI
Imports Act.Shared.Collections
Imports Act.SftpFtp
Imports Act.Controls.Lookup

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.Meetings
Imports Gallanex.Common.Classes.CEs
Imports Gallanex.Common.Classes.Leads
Imports Gallanex.Common.Classes.Sales
Imports Gallanex.Common.Classes.Forms
Imports Gallanex.Common.Classes.TimeLine
Imports Gallanex.Common.Classes.Enums
Imports Gallanex.Common.Classes.Rules
Imports Gallanex.UI.Designer
Imports Gallanex.UI.Mail
Imports Gallanex.Common.WebService
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Exchange
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.UI
Imports Gallanex.Common.Views.Docs
Imports Gallanex.Common.Data

Imports DevExpress.Printing.Displayer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Printing
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.Utils

#End Region

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


#Region "More options - Mass Assign"

    Private Sub UiBtnMoreOptions_Click(sender As Object, e As EventArgs) Handles UiBtnMoreOptions.Click
        Try
            ' The dialog gets this control and the shared preferences, so it can read the current
            ' state and act on it while it is open.
            Dim oFrm As New frmSelectMultiplesTLP(Me, PreferencesTLP)
            oFrm.ShowDialog()
            ' After the dialog closes, an unchanged date-range row means the list is refreshed
            ' directly. A changed row is copied back to GridEXDateRange instead, and no refresh
            ' call is made here in that case.
            If GridEXDateRange.Row = oFrm.GridEX_DateRange.Row Then
                'nothing changed!
                RefreshTaskListPlus()
            Else
                GridEXDateRange.Row = oFrm.GridEX_DateRange.Row
            End If
            ' The form is disposed only after its GridEX_DateRange row has been read, since that
            ' comparison needs the dialog's grid still alive.
            oFrm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "UiBtnMoreOptions_Click")
        End Try
    End Sub

#End Region

    Private Sub mnuPrint_Click(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPrint.Click
        Try
            ' The command's sender and arguments are passed on unchanged, so the preview works
            ' from the same command context the click produced.
            GridExPrintPreview(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:mnuPrint_Click")
        End Try
    End Sub

    Private Sub uiACTToolbar_CommandClick(sender As System.Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiTaskListToolbarExtended.CommandClick
        Dim strKey As String = e.Command.Key
    End Sub
    Private Sub UiCommandManager1_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        ' Central dispatcher for the command manager: the clicked command's Key is matched against
        ' the keys of the menu commands. Several keys can share one action, and a key with no
        ' matching Case falls through to the preference save at the end.
        Dim strKey As String = e.Command.Key

        Select Case strKey
            ' The query command and the new-query command both open the same query panel.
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
            Case mnuAttachToGroups.Key
                AttachToGroups()
            Case mnuAttachToProject.Key
                AttachToProject()
            Case mnuAttachtoUnattach.Key
                AttachToProjectUnattach()

            Case mnuDocumentsOpen.Key
                ' OpenDialogPrint is called with 0 to open existing documents and with -1 to add a
                ' new one.
                OpenDialogPrint(0)
            Case mnuDocumentsAdd.Key
                OpenDialogPrint(-1)
            Case mnuDocuments.Key
                Dim boolAttach As Boolean = True
                OpenDialogPrint(0)

            ' Three different column commands all open the same field chooser.
            Case mnuColumns1.Key, mnuColumnsCustomize.Key, ACT_Customize_columns2.Key
                GridExShowFields()

            Case mnuColumnSetNew.Key
                ' A new column set opens the layout selector with True, while
                ' mnuSelectLayout_Click opens it with False.
                OpenSelectLayouts(True)
            Case mnuColumnSetSave.Key
                SavePreferencesMessage(True)

            Case mnuOptions1.Key, mnuOptions_General.Key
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
                ' Opens the support forum page through Process.Start, which hands the address to
                ' the shell's default browser.
                System.Diagnostics.Process.Start("http://addons.example/forum/")


            Case mnuAppearance.Key
                OpenAppearance()
            Case mnuACT_editMode.Key
                ToggleEditMode()
            Case mnuACT_TagMode.Key
                ToggleTagMode()

            Case mnuChange.Key
                openReplace()

            ' The toolbar reschedule command and the calendar reschedule command share one
            ' reschedule dialog.
            Case mnuACT_Reschedule.Key, Reschedule_Calendar.Key
                OpenReschedule()
            Case mnuACT_ReAssignUser.Key
                OpenReassign()

            Case mnuMapIt.Key
                OpenMapit()
        End Select


        ' Preferences are saved after every command click, whether or not a Case matched. There is
        ' no Try here, so an exception from any action skips this save and reaches the caller.
        SavePreferences()

    End Sub

    ''' <summary>
    ''' Adds a child table under the grid's root table. Its rows come from the "ParenttoChild" data
    ''' member and are linked through a hidden ParentID column, with a hidden activity id column
    ''' beside it.
    ''' </summary>
    Private Sub CreateChildRootTable(ByVal mGrid As GridEX)
        Try
            Dim childRootTable As New GridEXTable
            mGrid.RootTable.ChildTables.Add(childRootTable)
            childRootTable.DataMember = "ParenttoChild"

            Dim childcolParentId As New GridEXColumn
            With childcolParentId
                .DataMember = "ParentID"
                ' Both key columns are hidden and kept out of the field chooser, so the user can
                ' neither see nor add them back.
                .Visible = False
                .ShowInFieldChooser = False
            End With
            childRootTable.Columns.Add(childcolParentId)
            Dim childcolActivityId As New GridEXColumn
            With childcolActivityId
                .DataMember = "ACTIVITY ActivityId"
                .Visible = False
                .ShowInFieldChooser = False
            End With
            childRootTable.Columns.Add(childcolActivityId)

            ' Columns are built from field descriptors on the activities grid of this control,
            ' which is not necessarily the grid passed in as mGrid.
            AddColumnsFromFieldDescriptors(HostFramework, Me.usrGridEXActivities.GridExActivities, False, False)
            mGrid.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            ' These header settings go to ChildTables(0), which is the table just added only when
            ' the root had no child tables before. Child rows get one header, and headers are not
            ' repeated for each parent row.
            mGrid.RootTable.ChildTables.Item(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            mGrid.RootTable.ChildTables.Item(0).RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False

        Catch ex As Exception
            LogError.Write(ex, "CreateChildRootTable")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the factory base layout as a contact layout, then forces six contact columns in the
    ''' first child table into a fixed order and width before saving the result as the contacts base
    ''' layout.
    ''' </summary>
    Friend Sub CreateBaseLayoutContacts(ByVal mGrid As GridEX)

        Try
            GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, "", mGrid, HostFramework, "", ACTData.ACTTableName.CONTACT, EntityManagerProject)

            ' With no child table the loaded layout is saved unchanged, and any column not named
            ' below keeps the settings the factory layout gave it.
            If mGrid.RootTable.ChildTables.Count <> 0 Then
                Dim mCol As GridEXColumn
                Dim i As Integer
                For i = 0 To mGrid.RootTable.ChildTables(0).Columns.Count - 1
                    mCol = mGrid.RootTable.ChildTables(0).Columns.GetColumnInPosition(i)

                    ' Each matched column is made visible, moved to a fixed slot and tagged with
                    ' its table. For example, TBL_CONTACT.FULLNAME goes to position 2 with width
                    ' 130 and is shown as a link, like the email and web address columns.
                    Select Case mCol.DataMember
                        Case "TBL_CONTACT.CATEGORY"
                            mCol.Visible = True
                            mCol.Position = 0
                            mCol.Width = 140
                            mCol.Tag = "TBL_CONTACT"
                        Case "TBL_CONTACT.COMPANYNAME"
                            mCol.Visible = True
                            mCol.Position = 1
                            mCol.Width = 200
                            mCol.Tag = "TBL_CONTACT"
                        Case "TBL_CONTACT.FULLNAME"
                            mCol.Visible = True
                            mCol.Position = 2
                            mCol.Width = 130
                            mCol.Tag = "TBL_CONTACT"
                            mCol.ColumnType = ColumnType.Link
                        Case "TBL_CONTACT.BUSINESS_PHONE"
                            mCol.Visible = True
                            mCol.Position = 3
                            mCol.Width = 200
                            mCol.Tag = "TBL_CONTACT"
                        Case "TBL_CONTACT.BUSINESS_EMAIL"
                            mCol.Visible = True
                            mCol.Position = 4
                            mCol.Width = 250
                            mCol.Tag = "TBL_CONTACT"
                            mCol.ColumnType = ColumnType.Link
                        Case "TBL_CONTACT.CONTACTWEBADDRESS"
                            mCol.Visible = True
                            mCol.Position = 5
                            mCol.Width = 150
                            mCol.Tag = "TBL_CONTACT"
                            mCol.ColumnType = ColumnType.Link
                    End Select

                Next
            End If

            ' The adjusted layout goes to the contacts base layout file; the factory file read
            ' above is left untouched.
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, mGrid, ApplicationMode)
        Catch ex As Exception
            LogError.Write(ex, "CreateBaseLayoutContacts")
        End Try
    End Sub

    ''' <summary>
    ''' On the first call, when no factory layout file exists yet, the grid's layout becomes the
    ''' factory file. Every later call writes the ordinary base layout file instead, so the factory
    ''' file keeps the first saved state.
    ''' </summary>
    Friend Sub CreateBaseLayout(ByVal mGrid As GridEX)
        If File.Exists(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory) = False Then
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, mGrid, ApplicationMode)
        Else
            GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayout, mGrid, ApplicationMode)
        End If
    End Sub

    ''' <summary>
    ''' Writes a saved lookup file to the lookup folder. FileMode.Create replaces any existing file
    ''' of that name, and no exception is caught here, so a failure to create the file reaches the
    ''' caller.
    ''' </summary>
    Private Sub CreateDefaultLookups()
        Dim fsDefault As New FileStream(PreferencesTLP.AppLookupFolder & "Edit Date WithinLast 7.qry", FileMode.Create, FileAccess.Write)
        Dim swDefault As New StreamWriter(fsDefault)

        swDefault.WriteLine("<?xml version='1.0' encoding='utf-8'?>")
        swDefault.WriteLine("<lookups>")
        swDefault.WriteLine("  <lookup>")
        ' A single criterion: contact Edit Date with the WithinLast operator and the value 7. Its
        ' logicalOperator End marks it as the last criterion, and the zero parenthesis counts mean
        ' no grouping.
        swDefault.WriteLine("    <criteria>")
        swDefault.WriteLine("      <criteriaItem>")
        swDefault.WriteLine("        <columnId>9a9c9cf0-778e-4c69-a4b9-fab4f98ab021</columnId>")
        swDefault.WriteLine("        <tableName>TBL_CONTACT</tableName>")
        swDefault.WriteLine("        <columnName>EDITDATE</columnName>")
        swDefault.WriteLine("        <tableDisplayName>Contact</tableDisplayName>")
        swDefault.WriteLine("        <columnDisplayName>Edit Date</columnDisplayName>")
        swDefault.WriteLine("        <domain>DateTime</domain>")
        swDefault.WriteLine("        <operator>WithinLast</operator>")
        swDefault.WriteLine("        <leftParentheses>0</leftParentheses>")
        swDefault.WriteLine("        <rightParentheses>0</rightParentheses>")
        swDefault.WriteLine("        <values>")
        swDefault.WriteLine("          <value type='string'>")
        swDefault.WriteLine("            <dataItem><![CDATA[7]]></dataItem>")
        swDefault.WriteLine("          </value>")
        swDefault.WriteLine("        </values>")
        swDefault.WriteLine("        <logicalOperator>End</logicalOperator>")
        swDefault.WriteLine("      </criteriaItem>")
        swDefault.WriteLine("    </criteria>")
        swDefault.WriteLine("  </lookup>")
        swDefault.WriteLine("</lookups>")

        ' Closing the StreamWriter also closes the FileStream under it, so the file is flushed and
        ' released here.
        swDefault.Close()
    End Sub
    ''' <summary>
    ''' Toggles the automatic filter row. Switching it on also colours the row yellow and sets
    ''' its prompt text. mnuFilterOff.Click is handled here and by mnuFilterOff_Click as well;
    ''' mnuFilterOff only turns the row off.
    ''' </summary>
    Private Sub mnuFilter_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilterOff.Click, mnuACT_Filter_Task_list.Click, mnuFilter2.Click
        Try
            ' When the filter row is showing, any of the three commands hides it. When it is
            ' hidden, every command except mnuFilterOff shows it, so mnuFilterOff can never switch
            ' the row on.
            If Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.None
            ElseIf e.Command.Key <> mnuFilterOff.Key Then
                Me.usrGridEXActivities.GridExActivities.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                Me.usrGridEXActivities.GridExActivities.FilterRowFormatStyle.BackColor = Color.Yellow
                Me.usrGridEXActivities.GridExActivities.BuiltInTexts.Item(GridEXBuiltInText.NewFilterConditionPrompt) = "Enter lookup text on this line, then hit the 'Enter' key"
            End If

        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:mnuFilter_Click")
        End Try
    End Sub

    Private Sub uiCommandManager1_CustomizeDialogShown(ByVal sender As Object, _
     ByVal e As Janus.Windows.UI.CommandBars.DialogEventArgs) Handles UiCommandManager1.CustomizeDialogShown

        ' Save the toolbar layout to XML.
        Try
            ' The toolbar layout is written whenever the customize dialog is shown, to the file
            ' named by PreferencesTLP.
            ToolbarSaveLayout(PreferencesTLP.xmlFileNameToolbarLayout, UiCommandManager1)
        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CustomizeDialogShown")
        End Try

    End Sub

    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        Dim strKey As String = e.Command.Key
        ' Only the command keyed "COLOR" reacts to a value change; every other command's value
        ' change is ignored.
        If strKey = "COLOR" Then
            ' Row is -1 when no row is current, so a colour chosen with nothing selected is
            ' dropped.
            If Me.usrGridEXActivities.GridExActivities.Row > -1 Then
                ' ControlValue arrives as Object and is cast to Color before the colour is applied
                ' to the current row.
                Me.usrGridEXActivities.GridExActivities_ApplyColor(CType(e.Command.ControlValue, System.Drawing.Color))
            End If
        End If
    End Sub

    Private Sub Menu_popup(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With Option Strict Off the sender is late bound, so the "COLOR" command is looked up at
        ' run time and reset to black each time the menu pops up.
        sender.Commands.item("COLOR").ControlValue = Color.Black
    End Sub

    Private Sub AutomaticColorsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The context menu is closed first so the picker does not remain open behind the change.
        ContextMenuACT.Close()
        Dim picker As UIColorPicker = CType(sender, UIColorPicker)
        ' The automatic choice sets the picker to white.
        picker.SelectedColor = Color.White
    End Sub

    Private Sub MoreColorsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ContextMenuACT.Close()
        Dim picker As UIColorPicker = CType(sender, UIColorPicker)
        ' The colour dialog starts on the picker's current colour; only an OK result replaces it,
        ' so Cancel leaves the picker as it was.
        ColorDialog1.Color = picker.SelectedColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            picker.SelectedColor = ColorDialog1.Color
        End If

    End Sub

    Private Sub mnuACT_ExportTo_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2Other.Click
        ' Going by the Handles clause, this handler serves mnuExport2Other while
        ' mnuExport2Other_Click serves mnuACT_ExportTo. Both lead to the same general export.
        GridExExportClick()

    End Sub

    Friend Sub mnuExport2Excel_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2Excel.Click
        Try
            ' Export needs the list-view Excel export feature; without it a message is shown and
            ' Exit Sub returns before the refresh at the end of this method.
            If HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else

                Dim strName As String
                Dim boolChildTable As Boolean

                ' The root table's format conditions are cleared before export. This is the one
                ' step the colour variant below leaves out, so its export keeps them.
                Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()

                boolChildTable = False
                Try
                    ' Child rows are taken as shown when the first child table has at least one
                    ' visible column. Only then is the GridEX exporter used; otherwise the grid
                    ' goes out through HTML.
                    If Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count <> 0 Then
                        For Each objCol As GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Item(0).Columns
                            If objCol.Visible Then
                                boolChildTable = True
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
                End Try

                ' Both exporters start from export.xls in My Documents and return the path they
                ' actually wrote. That returned path is checked before Excel is started.
                strName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"

                If boolChildTable Then
                    strName = ExportToExcelGridEXExporter(Me.usrGridEXActivities.GridExActivities, strName)
                Else
                    strName = ExportToHTML(Me.usrGridEXActivities.GridExActivities, strName)
                End If

                If File.Exists(strName) Then
                    ' Excel is started by late-bound COM automation and made visible with the
                    ' exported workbook open; the local reference is then dropped.
                    Dim objExcel As Object = CreateObject("Excel.Application")
                    objExcel.Workbooks.Open(strName)
                    objExcel.Visible = True
                    objExcel = Nothing
                End If
            End If

        Catch ex As Exception
            ' Any failure in the export or in starting Excel ends up here, and the message always
            ' blames an already open export file whatever the real cause.
            MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
        End Try

        ' The list is refreshed after every export attempt, successful or not, but not after the
        ' privilege refusal.
        RefreshTaskListPlus()
    End Sub

    ''' <summary>
    ''' Same flow as mnuExport2Excel_Click, but the format conditions stay on the grid, failures are
    ''' only logged, and no refresh follows.
    ''' </summary>
    Friend Sub mnuExport2Excelwithcolor_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuExport2ExcelColor.Click
        Try
            If HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                Dim strName As String
                Dim boolChildTable As Boolean

                boolChildTable = False
                Try
                    If Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count <> 0 Then
                        For Each objCol As GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Item(0).Columns
                            If objCol.Visible Then
                                boolChildTable = True
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
                End Try

                strName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\export.xls"

                If boolChildTable Then
                    strName = ExportToExcelGridEXExporter(Me.usrGridEXActivities.GridExActivities, strName)
                Else
                    strName = ExportToHTML(Me.usrGridEXActivities.GridExActivities, strName)
                End If

                If File.Exists(strName) Then
                    Dim objExcel As Object = CreateObject("Excel.Application")
                    objExcel.Workbooks.Open(strName)
                    objExcel.Visible = True
                    objExcel = Nothing
                End If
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
        ' The column-set menu is collapsed before the layout selector opens, so the dropdown is
        ' not left open behind the dialog.
        mnuColumns1.Collapse()

        OpenSelectLayouts(False)

    End Sub

    ''' <summary>
    ''' mnuFilter_Click also handles this click and turns the filter row off.
    ''' </summary>
    Private Sub mnuFilterOff_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuFilterOff.Click
        Try
            ' Removes the filter conditions now applied to the grid. mnuFilter_Click, which
            ' handles the same click, hides the filter row.
            Me.usrGridEXActivities.GridExActivities.RemoveFilters()
        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:mnuFilterOff_Click")
        End Try
    End Sub

    Private Sub mnuTaskRules_Click(sender As Object, e As CommandEventArgs) Handles mnuTaskRules.Click
        ' Opens the lookup rules with an empty first argument and zero for both numbers, the same
        ' 0, 0 pair the dispatcher passes to ShowColorRules.
        ShowLookupRules("", 0, 0)
    End Sub

    Private Sub mnuSort_Click(sender As Object, e As CommandEventArgs) Handles mnuSort.Click
        ' Opens the sort dialog for the grid.
        GridExShowSort()
    End Sub

    Private Sub mnuGroupBy_Click(sender As Object, e As CommandEventArgs) Handles mnuGroupBy.Click
        ' Opens the group-by dialog for the grid, alongside the sort dialog above.
        GridExShowGroupBy()
    End Sub

End Class
