' Handles user actions on a grid panel that lists custom sub-entity records. Double-clicks, link
' clicks, selection changes and menu commands are routed to editing, column layout, sort,
' grouping, print and export actions. A link click turns the clicked row back into its record
' through the GUID column key and the child entity manager. It then opens a file, a folder, a web
' address, an e-mail, or the contact, company, group or opportunity attached to that record in the
' host application. Record commands end with RefreshUI on the shared binding source, and most
' layout changes end with Savelayouts(False).
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Act.Shared.Database
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.UI.UILookupManager
Imports Gallanex.Common.Classes.UI
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.Plugins

Namespace CustomControls

Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable


    ''' <summary>
    ''' Host application used to show records, start e-mails and replace the current contact list;
    ''' declared WithEvents so its events can be handled.
    ''' </summary>
    Public WithEvents HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Supplies the current database to the print preview.
    ''' </summary>
    Public WithEvents HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Name of the grid data column that holds each row's record GUID; link clicks read it to look
    ''' up the underlying sub-entity.
    ''' </summary>
    Private RecordGUIDColumnKey As String
    ''' <summary>
    ''' Passed to the GUID lookup so that a grid row can be turned back into a sub-entity object.
    ''' </summary>
    Public ChildEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Handed to RefreshUI after the new, edit, remove, delete and duplicate commands so the grid
    ''' reloads its data.
    ''' </summary>
    Public EntityBindingSource As BindingSource
    ''' <summary>
    ''' Preference data passed through unchanged to the print preview.
    ''' </summary>
    Private PreferencesEntity As Preferences_View

#Region "UI TrackerTree"

#Region "UI Training"

    ''' <summary>
    ''' When no row exists at the current position, a new item is created. On a row with data,
    ''' pending edits are committed and the row is opened for editing. Rows without a data row do
    ''' nothing, and errors are logged rather than shown.
    ''' </summary>
    Private Sub GridEX_CustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_CustomTables.DoubleClick
        Try
            If sender.GetRow(sender.row) Is Nothing Then
                SubItemNew()
            ElseIf Not sender.GetRow(sender.row).datarow Is Nothing Then
                ' Commits any pending cell edit before the edit form reads the row.
                CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()
                If Not sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record Then
                    Dim intTestCount As Integer
                    intTestCount = 0
                    ' Moves the current position upward until a record row is reached. For
                    ' example, from a group header at position 5 with a record at position 4, one
                    ' step lands on 4, so SubItemEdit receives a real record.
                    Do While Not sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record
                        sender.Row -= 1
                        intTestCount = intTestCount + 1
                        ' Caps the walk so that a grid with no record row above the position
                        ' cannot loop forever; the edit then runs on whatever row was reached.
                        If intTestCount = 10000 Then
                            Exit Do
                        End If
                    Loop
                End If
                SubItemEdit(sender)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_CustomTables_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Enables the edit, remove and delete menu items only while at least one grid item is
    ''' selected.
    ''' </summary>
    Private Sub GridEX_CustomTables_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_CustomTables.SelectionChanged

        If GridEX_CustomTables.SelectedItems.Count = 0 Then
            mnuEntityEdit1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityDelete1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            mnuEntityEdit1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuEntityDelete1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If
    End Sub

    ''' <summary>
    ''' Decides what a clicked link cell means from its text. Text containing WWW in any case opens
    ''' as a web address, and text with @ is treated as e-mail. An existing file or folder path
    ''' opens with its associated program. Anything else is taken as a link to records attached to
    ''' the row's sub-entity, with the record type chosen by the column's data member prefix.
    ''' </summary>
    Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_CustomTables.LinkClicked
        Dim File_To_Link As String
        Dim TaskEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
        Dim tempContacts As ContactList
        Dim tempCompanies As CompanyList
        Dim tempGroups As GroupList
        Dim tempOpportunities As OpportunityList
        Try

            ' Reads the displayed text of the clicked column in the current row.
            File_To_Link = sender.GetRow(sender.row).cells(e.Column.DataMember.ToString).text

            ' Tested first, so a web address that also contains @ still opens as a web address.
            If File_To_Link.ToUpper.IndexOf("WWW") <> -1 Then
                Process.Start(File_To_Link)
            ElseIf File_To_Link.IndexOf("@") <> -1 Then
                ' When the host can send e-mail, the message is addressed to the row's attached
                ' contacts rather than to the clicked text; otherwise the text is prefixed with
                ' mailto: and handed to the system.
                If Act.UI.ActEnvironment.CanEmail Then
                    TaskEntity = CustomSubEntity.GetCustomSubEntityByGuid(sender.GetRow(sender.row).DataRow.item(RecordGUIDColumnKey), ChildEntityManager)
                    If TaskEntity IsNot Nothing Then
                        HostApplication.UIEmailManager.CreateEmailForContactList(TaskEntity.GetContacts(Nothing))
                    End If
                Else
                    File_To_Link = "mailto:" & File_To_Link
                    Process.Start(File_To_Link)

                End If

            ElseIf IO.File.Exists(File_To_Link) Then
                Process.Start(File_To_Link)
            ElseIf IO.Directory.Exists(File_To_Link) Then
                Process.Start(File_To_Link)
            Else
                'this is a record in act that the user has clicked on.
                TaskEntity = CustomSubEntity.GetCustomSubEntityByGuid(sender.GetRow(sender.row).DataRow.item(RecordGUIDColumnKey), ChildEntityManager)
                ' A row whose GUID matches no sub-entity does nothing.
                If TaskEntity IsNot Nothing Then
                    ' Prefixes are compared in upper case and include the trailing space, so a
                    ' member such as 'Contact Name' matches while 'Contacts' does not.
                    If e.Column.DataMember.ToString.ToUpper.StartsWith("CONTACT ") Then
                        'show contact
                        tempContacts = TaskEntity.GetContacts(Nothing)
                        ' No contacts shows a notice. One contact is opened directly. Several
                        ' contacts become the current contact list and the list view is shown,
                        ' provided a host application is set.
                        Select Case tempContacts.Count
                            Case 0
                                MessageBox.Show("No contacts(s) attached.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1
                                ACTAPPFunctions.ShowContact(HostApplication, tempContacts(0))
                            Case Else
                                If HostApplication IsNot Nothing Then
                                    HostApplication.ApplicationState.SetCurrentContactList(tempContacts, New SimpleContactQuery(Nothing, SimpleContactQuery.ContactQueryType.AllContacts), False)
                                    HostApplication.UIContactManager.ShowListView()
                                End If
                        End Select
                    ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("COMPANY ") Then
                        'show companies
                        tempCompanies = TaskEntity.GetCompanies(Nothing)
                        If tempCompanies.Count = 0 Then
                            MessageBox.Show("No companies attached.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' Only the first attached company is shown, even when there are
                            ' several; groups and opportunities below follow the same rule.
                            ACTAPPFunctions.ShowCompany(HostApplication, tempCompanies(0))
                        End If
                    ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("GROUP ") Then
                        'show groups
                        tempGroups = TaskEntity.GetGroups(Nothing)
                        If tempGroups.Count = 0 Then
                            MessageBox.Show("No groups attached.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ACTAPPFunctions.ShowGroup(HostApplication, tempGroups(0))
                        End If
                    ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ") Then
                        'show opportunities
                        tempOpportunities = TaskEntity.GetOpportunities(Nothing)
                        If tempOpportunities.Count = 0 Then
                            MessageBox.Show("No opportunities attached.", "Gallanex.UI.Impact.Calendar.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ACTAPPFunctions.ShowOpportunity(HostApplication, tempOpportunities(0))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Before the entity menu opens, edit, duplicate and delete are enabled only when something is
    ''' selected and the current row is a record row rather than a group or other row.
    ''' </summary>
    Private Sub mnuEntity_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEntity.Popup
        If GridEX_CustomTables.SelectedItems.Count = 0 Then
            mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            If GridEX_CustomTables.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toolbar commands share the context-menu handler, so a command key behaves the same from
    ''' either place.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandBar1.CommandClick
        UiContextMenu1_CommandClick(sender, e)
    End Sub

    ''' <summary>
    ''' Column-header menu: maps each command key to a sort or column-layout action; keys not listed
    ''' fall through and do nothing.
    ''' </summary>
    Private Sub UiContextMenu2_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu2.CommandClick
        Select Case e.Command.Key
            Case mnuSortAscending.Key
                SortAscending()
            Case mnuSortDescending.Key
                SortDescending()
            Case mnuBestFitAll.Key
                ColumnsBestFitAll()
            Case mnuAutoFit.Key
                ColumnsAutoFit()
            Case mnuAddColumn.Key
                ColumnsAddNew()
            Case mnuFreeze.Key
                ColumnsPinned(mnuFreeze.Text)
            Case mnuEditColumn.Key
                ColumnEditDetails()
            Case mnuAddColumn.Key
                ColumnsAddNew()
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Main command dispatcher. New and edit always refresh through RefreshUI, while remove and
    ''' delete refresh only when their call reports success. Duplicate, filter row, sums,
    ''' appearance, sort and group by save the layout with Savelayouts(False), while the explicit
    ''' save command passes True.
    ''' </summary>
    Private Sub UiContextMenu1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1.CommandClick

        Select Case e.Command.Key
            ' Clicking the entity menu itself creates a new item, just like its New entry.
            Case mnuEntity.Key, mnuEntityNew.Key
                SubItemNew()
                RefreshUI(EntityBindingSource)
            Case mnuEntityEdit.Key
                SubItemEdit(GridEX_CustomTables)
                RefreshUI(EntityBindingSource)
            Case mnuEntityRemove.Key
                If SubItemRemove(GridEX_CustomTables) Then
                    RefreshUI(EntityBindingSource)
                End If
            Case mnuEntityDelete.Key
                If SubItemDelete(GridEX_CustomTables) Then
                    RefreshUI(EntityBindingSource)
                End If
            Case mnuEntityDuplicate.Key
                SubItemDuplicate(GridEX_CustomTables)
                'save the layout 
                Savelayouts(False)
                RefreshUI(EntityBindingSource)
            Case mnuCustomizeColumns_save.Key
                Savelayouts(True)
            Case mnuCustomizeColumns_Manager.Key
                OpenColumnLayouts(False)
            Case mnuCustomizeColumns_new.Key
                OpenColumnLayouts(True)
            Case mnuCustomizeColumns.Key, mnuCustomizeColumns_Customize.Key
                OpenCustomizeColumns()
            Case mnuFilterRow.Key
                ' Toggles the automatic filter row on or off; the colour and hint text are set on
                ' every toggle, so they are in place whenever the row is shown.
                If GridEX_CustomTables.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                    GridEX_CustomTables.FilterMode = Janus.Windows.GridEX.FilterMode.None
                Else
                    GridEX_CustomTables.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                End If
                GridEX_CustomTables.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
                GridEX_CustomTables.BuiltInTexts.Item(Janus.Windows.GridEX.GridEXBuiltInText.AutomaticFilterHint) = "Enter lookup text on this line, then hit the 'Enter' key"
                Savelayouts(False)
            Case mnuMathSums.Key
                OpenMathSums()
                Savelayouts(False)
            Case mnuAppearances.Key
                OpenAppearance()
                Savelayouts(False)
            Case mnuExportto.Key
                GridExExportClick()
            Case mnuExportToExcel.Key
                Export2Excel()
            Case mnuSort.Key
                OpenSort()
                Savelayouts(False)
            Case mnuGroupBy.Key
                OpenGroupBy()
                Savelayouts(False)
            Case mnuPrint.Key
                OpenPrintPreview()
        End Select
    End Sub

    ''' <summary>
    ''' Any exception from building the preview, including one from an unset host framework, is
    ''' logged instead of shown.
    ''' </summary>
    Public Sub OpenPrintPreview()
        Try
            Gallanex.Common.GridEx.GridExFunctions.PrintPreview(Me.ParentForm, Me.GridEX_CustomTables, PreferencesEntity, Me.HostFramework.CurrentDatabase)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenPrintPreview")
        End Try
    End Sub

#Region "UI TrackerButtons"
    Public Sub OpenSort()
        Try
            ' Requires the panel to be hosted in a frmSubEntityItemEditGallanex. Any other parent
            ' makes the cast throw, and the exception is logged.
            Dim frmSort As New Gallanex.Common.GridEx.frmSort(ACTData.ACTTableName.TBL_CUSTOM, False, CStr(False), CType(Me.ParentForm, frmSubEntityItemEditGallanex).GetEntityName)
            ' The grid is refetched and redrawn only when the dialog is confirmed with OK.
            If frmSort.ShowDialog(Me.GridEX_CustomTables, Me.ParentForm) = Windows.Forms.DialogResult.OK Then
                GridEX_CustomTables.Refetch()
                GridEX_CustomTables.Refresh()

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenSort")
        End Try
    End Sub
    Public Sub OpenGroupBy()
        Try
            ' Uses the same cast to the hosting edit form as OpenSort, but gives the table by name
            ' rather than by the enum value used there.
            Dim frmGroupBy As New Gallanex.Common.GridEx.frmGroupBy("TBL_CUSTOM", False, CStr(False), CType(Me.ParentForm, frmSubEntityItemEditGallanex).GetEntityName)
            If frmGroupBy.ShowDialog(Me.GridEX_CustomTables, Me.ParentForm) = Windows.Forms.DialogResult.OK Then
                GridEX_CustomTables.Refetch()
                GridEX_CustomTables.Refresh()

            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenGroupBy")
        End Try

    End Sub

    ''' <summary>
    ''' Exports the grid to a file in the user's Documents folder. It then starts the spreadsheet
    ''' application through COM late binding and opens the file visibly. The path returned by the
    ''' exporter is the one checked and opened.
    ''' </summary>
    Public Sub Export2Excel()

        Try
            Dim outputFilename As String
            outputFilename = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\export.xls"

            outputFilename = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(GridEX_CustomTables, outputFilename)
            If (IO.File.Exists(outputFilename)) Then
                Dim ExcelApp As Object
                ExcelApp = CreateObject("Excel.Application")
                ExcelApp.Workbooks.Open(outputFilename)
                ExcelApp.Visible = True
                ' Drops this method's reference to the COM object; the application stays open and
                ' visible for the user.
                ExcelApp = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Starts FileData with its associated program only when that path exists as a file; errors are
    ''' logged.
    ''' </summary>
    Public Sub GridExExportClick()
        Try

            Dim FileData As String = ""
            If (IO.File.Exists(FileData)) Then
                Call Process.Start(FileData)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridExExportClick")
        End Try

    End Sub
#End Region 'UI TrackerButtons
#End Region 'UI Training
#End Region 'UI TrackerTree

End Class

End Namespace
