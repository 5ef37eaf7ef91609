Imports System.IO
Imports Act.Framework
Imports Act.Framework.Cases
Imports Act.Framework.Calendar
Imports Act.Framework.Contacts
Imports Act.Framework.Events
Imports Act.Framework.MutableEntities
Imports Act.Framework.Projects
Imports Act.Framework.Activities
Imports Act.Framework.Features
Imports Act.Framework.CustomEntities
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.ImpactEventDetail
Imports Gallanex.UI.Mail.Email
Imports Gallanex.Common.Classes.NotificationTarget
Imports Gallanex.Common.Reporting

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region "Class Scope Variables"

#End Region

#Region "Navigation"

    ''' <summary>
    ''' Saves the edited sub-item before any move, so the save runs even when the grid is already on
    ''' its first row. A move happens only when Row is above 0: Row 3 becomes 2, while Row 0 or -1
    ''' leaves the position unchanged.
    ''' </summary>
    Private Sub NavigationMoveBack()
        Try
            SubItemSave(EntityBindingSource, New System.EventArgs())
            If usrGridExGeneric.GridEX.Row > 0 Then
                usrGridExGeneric.GridEX.Row = usrGridExGeneric.GridEX.Row - 1
                usrGridExGeneric.GridEX.EnsureVisible()
                SetMenuConditions(False)
            End If
            ' Restores the default cursor whether or not the row moved.
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveBack")
        End Try
    End Sub
    Private Sub NavigationMoveFirst()
        Try
            ' The save runs only when a row is current; Row -1 means no record is open, so there
            ' is nothing to save.
            If usrGridExGeneric.GridEX.Row > -1 Then SubItemSave(EntityBindingSource, New System.EventArgs())

            ' Jumps to row 0 only when a data source is bound, and skips the move when the grid
            ' has nothing bound.
            If usrGridExGeneric.GridEX.DataSource IsNot Nothing Then
                usrGridExGeneric.GridEX.Row = 0
                SetMenuConditions(False)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveFirst")
        End Try
    End Sub
    Private Sub NavigationMoveNext()
        Try
            SubItemSave(EntityBindingSource, New System.EventArgs())
            ' With no current row (Row -1), goes to the first row if any rows exist; this branch
            ' does not call SetMenuConditions.
            If usrGridExGeneric.GridEX.Row < 0 Then
                If usrGridExGeneric.GridEX.RowCount > 0 Then usrGridExGeneric.GridEX.Row = 0
            Else
                ' Advances only when a further row exists: with RowCount 5, Row 3 moves to 4, but
                ' Row 4 stays because 5 > 5 is false.
                If usrGridExGeneric.GridEX.RowCount > usrGridExGeneric.GridEX.Row + 1 Then
                    usrGridExGeneric.GridEX.Row = usrGridExGeneric.GridEX.Row + 1
                    usrGridExGeneric.GridEX.EnsureVisible()
                    SetMenuConditions(False)
                End If
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveNext")
        End Try
    End Sub
    Private Sub NavigationMoveLast()
        Try
            SubItemSave(EntityBindingSource, New System.EventArgs())
            If usrGridExGeneric.GridEX.DataSource IsNot Nothing Then
                ' The last index is RowCount - 1, so 10 rows put the grid on row 9; a bound but
                ' empty list gives -1.
                usrGridExGeneric.GridEX.Row = usrGridExGeneric.GridEX.RowCount - 1
                SetMenuConditions(False)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "NavigationMoveLast")
        End Try
    End Sub
#End Region

#Region "Menu Buttons"
    ''' <summary>
    ''' Enables the four record actions only when something is selected and the grid's current row
    ''' is a data record. Group headers and other row types disable them. The row-type test reads
    ''' the current row from GetRow, not the selected items.
    ''' </summary>
    Private Sub mnuEntity_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
            bbEdit.Enabled = False
            bbDuplicate.Enabled = False
            bbDuplicateWithOptions.Enabled = False
            bbDelete.Enabled = False
            Exit Sub
        Else
            If usrGridExGeneric.GridEX.GetRow().RowType = RowType.Record Then
                bbEdit.Enabled = True
                bbDuplicate.Enabled = True
                bbDuplicateWithOptions.Enabled = True
                bbDelete.Enabled = True
                Exit Sub
            Else
                bbEdit.Enabled = False
                bbDuplicate.Enabled = False
                bbDuplicateWithOptions.Enabled = False
                bbDelete.Enabled = False
                Exit Sub
            End If
        End If
    End Sub

#End Region
#Region "Import/Export"

    ''' <summary>
    ''' Has two paths. In the "all" tab mode it opens the general importer owned by the host
    ''' application and always refreshes afterwards. In any other mode it asks for confirmation,
    ''' picks a file and passes that file name to the entity importer, refreshing only when a file
    ''' was chosen.
    ''' </summary>
    Private Sub ImportFromExcel()
        Try

            If EntityTabMode = GallanexEnumorators.EntityTabMode.all Then
                Dim oimportImpact As New Gallanex.Common.ImportEngine.frmImporter(HostFramework, Preferences)
                oimportImpact.ShowDialog(HostApplication)
                oimportImpact.Dispose()
                RefreshList()
            Else
                ' The prompt is built from the proper-cased entity name and the current tab mode
                ' name. Answering No skips the file dialog entirely.
                If MessageBox.Show("This will import " & Gallanex.Common.Utilities.Strings.ProperCase(EntityName.ToString) _
                                   & " records from an Excel speadsheet into the current " & EntityTabMode.ToString & "." & _
                                   vbCr & vbCr & "Do you want to continue?", "Impact Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Create the file dialog object
                    Dim ofdExcelFile As New OpenFileDialog
                    ofdExcelFile.DefaultExt = "xls"
                    ofdExcelFile.FileName = ""
                    ' Set the filter for Excel and XML files
                    ofdExcelFile.Filter = "Microsoft Excel 2000-2003 (*.xls)|*.xls|Microsoft Excel 2007 (*.xlsx)|*.xlsx|Extensible Markup Language (*.xml)|*.xml"
                    ofdExcelFile.Title = "Impact Import"
                    ofdExcelFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    ' Cancelling the file dialog skips both the importer and the refresh, but the
                    ' dialog is still disposed.
                    If (ofdExcelFile.ShowDialog() = DialogResult.OK) Then
                        Dim ofrmImporter As New ImportEngine.frmImportFromEntity(HostApplication, HostFramework, EntityManager, EntityTabMode, ofdExcelFile.FileName, Preferences, PreferencesEntity)
                        ofrmImporter.ShowDialog()
                        ofrmImporter.Dispose()
                        RefreshList()
                    End If
                    ofdExcelFile.Dispose()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ImportFromExcel")
        End Try
    End Sub
    Private Sub Export2Excel()

        Try
            ' The feature check runs before any dialog. Its Exit Sub is inside the Try, so the
            ' Finally block still runs and clears the override and the cursor.
            If HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privileges to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim FilePathAndName As String = String.Empty
            ' Create the file dialog object
            Dim sfdExcelFile As New SaveFileDialog()

            ' Set the other needed properties
            sfdExcelFile.DefaultExt = "xls"
            sfdExcelFile.FileName = "Export"
            ' Set the filter for the export formats
            sfdExcelFile.Filter = "Microsoft Excel (*.xls)|*.xls|CSV unformatted (*.csv)|*.csv" _
            & "|Extensible Markup Language (*.xml)|*.xml|Microsoft Word (*.doc)|*.doc"
            sfdExcelFile.Title = "Impact Export"
            sfdExcelFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If sfdExcelFile.ShowDialog() = DialogResult.OK Then
                FilePathAndName = sfdExcelFile.FileName
                Cursor.Current = Cursors.WaitCursor
                ' The extension test ignores case, so .xml and .csv in any case select the XML
                ' and CSV branches. Every other name, including .doc, goes through the GridEX
                ' Excel exporter.
                If FilePathAndName.EndsWith("xml", StringComparison.OrdinalIgnoreCase) Then

                    ' Forces a non-virtual reload so the grid's DataSource holds the full
                    ' DataTable. If the source is not a DataTable, the DirectCast throws and the
                    ' catch below reports it. The Finally block resets the override.
                    VirtualModeOverRide = True
                    RefreshList()
                    ' WriteSchema stores the table schema with the rows, so the file can be read
                    ' back into a DataTable with its column types.
                    DirectCast(usrGridExGeneric.GridEX.DataSource, DataTable).WriteXml(FilePathAndName, XmlWriteMode.WriteSchema)
                    ' Opens the XML file with the program the shell associates with it. XML is
                    ' left out of the Excel opening step further down.
                    If File.Exists(FilePathAndName) Then Process.Start(FilePathAndName)
                ElseIf FilePathAndName.EndsWith("csv", StringComparison.OrdinalIgnoreCase) Then
                    ' A virtual-mode grid is exported straight from the GridEX. Otherwise the rows
                    ' come from the EntityItems table of oDSEntitySubItems, shaped by the root
                    ' table's columns.
                    If VirtualMode = True Then
                        FilePathAndName = GridEx.GridExFunctions.ExportToCSVVirtual(usrGridExGeneric.GridEX, FilePathAndName)
                    Else
                        FilePathAndName = GridEx.GridExFunctions.ExportToCSV(usrGridExGeneric.GridEX.RootTable, oDSEntitySubItems.Tables("EntityItems"), FilePathAndName)
                    End If
                Else
                    ' Each exporter returns the path it wrote, and the existence check below tests
                    ' that returned path rather than the one the user chose.
                    FilePathAndName = GridEx.GridExFunctions.ExportToExcelGridEXExporter(usrGridExGeneric.GridEX, FilePathAndName)
                End If
                ' And is not short-circuiting, so both tests are evaluated; the file opens in
                ' Excel only when it exists and is not XML.
                If File.Exists(FilePathAndName) And Not FilePathAndName.EndsWith("xml", StringComparison.OrdinalIgnoreCase) Then GridExFunctions.DocumentOpenWithExcel(FilePathAndName)
                System.Threading.Thread.Sleep(1000)
                Application.DoEvents()
            End If
        Catch ex As Exception
            ' Every failure in the method, including a bad cast or a failed write, shows this same
            ' message about an open workbook before it is logged.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
            Gallanex.Common.Utilities.LogError.Write(ex, "Export2Excel")
        Finally
            ' Always runs, on success, failure or the early privilege exit, so the forced
            ' non-virtual mode never outlasts the export.
            VirtualModeOverRide = False
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ' Releases the COM object
    Private Sub ReleaseObject(ByVal o As Object)
        Try
            ' Calls ReleaseComObject repeatedly until it returns 0. Any exception, such as one
            ' raised for an object that is not a COM object, is swallowed by the empty Catch.
            While (System.Runtime.InteropServices.Marshal.ReleaseComObject(o) > 0)
            End While
        Catch
        Finally
            ' o is passed ByVal, so this clears only the local parameter, not the caller's
            ' variable.
            o = Nothing
        End Try
    End Sub
#End Region

#Region "GridEX"
    Private Sub RunMath()
        Try
            ' Opens the math dialog owned by the host application for the current EntityList. No
            ' refresh of the grid follows here.
            Dim oRunMathresult As New Classes.frmRunAllMathFunctions(HostApplication, HostFramework, HostTableName, Preferences, EntityList)
            oRunMathresult.ShowDialog(HostApplication)
        Catch ex As Exception
            LogError.Write(ex, "RunMath")
        End Try
    End Sub

#Region "Customize Gridex"

    ''' <summary>
    ''' Opens the designer on its "TabColumns" page. OpenDesigner already refreshes after OK or
    ''' Cancel, so forcerefresh adds a second reload.
    ''' </summary>
    Public Sub CustomizeColumns(ByVal forcerefresh As Boolean)
        OpenDesigner("TabColumns")
        If forcerefresh Then RefreshList()
    End Sub
    ''' <summary>
    ''' The host and grid handlers are detached before the designer opens so their events do not
    ''' fire while it edits the grid. They are re-attached at the end and in the LockDown branch; the
    ''' outer handler also re-attaches them if an exception arrives while they are detached.
    ''' </summary>
    Private Sub OpenDesigner(ByVal TabKey As String)
        Dim handlersDetached As Boolean = False
        Try
            ' Closes the context menu so it does not stay open over the designer dialog.
            PopupMenuGeneric.HidePopup()
            Cursor.Current = Cursors.WaitCursor

            'gridex template
            LayoutAddColumnsFieldDescriptors()
            'save Current preferences before the designer is opened
            SavePreferences()

            RemoveHostAppplicationHandlers()
            RemoveGridEXHandlers()
            ' Set only after both removals, so the outer catch re-attaches handlers only when they
            ' were actually detached.
            handlersDetached = True

            ' Logs back on with the stored startup credentials when the session has dropped. If
            ' logon still fails, the designer is skipped and the handlers are re-attached at the
            ' end.
            If HostFramework.IsLoggedOn = False Then HostFrameworkLogOn(StartupPadfile, StartupUsername, Utilities.Security.Decrypt(Startuppw))
            If HostFramework.IsLoggedOn = True Then
                Dim prefChart As usrChartGeneric = Nothing
                Dim prefPivot As usrPivotGeneric = Nothing
                ' The grid's table is passed to the designer only when the DataSource is a
                ' DataTable; otherwise the designer receives Nothing.
                Dim dt As DataTable = Nothing
                If TypeOf usrGridExGeneric.GridEX.DataSource Is DataTable Then
                    dt = DirectCast(usrGridExGeneric.GridEX.DataSource, DataTable)
                End If
                '' Change the view in preferences, used in designer
                ''chart
                Try
                    ' Builds a temporary chart from the preferences and the two preference dates.
                    ' It receives the grid's current rows only when the control's own chart is
                    ' visible and the grid is not in virtual mode.
                    prefChart = New usrChartGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, EntityViewMode, EntityTabMode, Me)
                    prefChart.RefreshChart(GetDateFromPrefs(1).ToString, GetDateFromPrefs(2).ToString)
                    If usrChartGeneric IsNot Nothing Then
                        If usrChartGeneric.Visible Then
                            If VirtualMode = False Then
                                If TypeOf usrGridExGeneric.GridEX.DataSource Is DataTable Then
                                    prefChart.DataSource = DirectCast(usrGridExGeneric.GridEX.DataSource, DataTable)
                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' Construction failures are only logged, so prefChart can remain Nothing. The
                    ' designer call then throws, and the outer catch re-attaches the handlers.
                    LogError.Write(ex, "New:prefChart")
                End Try

                ''pivot
                Try

                    ' Same pattern as the chart: a temporary pivot fed with the grid's DataTable
                    ' only when the visible pivot is shown and virtual mode is off.
                    prefPivot = New usrPivotGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, EntityViewMode, EntityTabMode)
                    prefPivot.RefreshPivot(GetDateFromPrefs(1).ToString, GetDateFromPrefs(2).ToString)
                    If usrPivotGeneric IsNot Nothing Then
                        If usrPivotGeneric.Visible Then
                            If VirtualMode = False Then
                                If TypeOf usrGridExGeneric.GridEX.DataSource Is DataTable Then
                                    prefPivot.DataSource = DirectCast(usrGridExGeneric.GridEX.DataSource, DataTable)
                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "New:prefPivot")
                End Try

                ' System Tools - Customize Columns
                If ApplicationMode = GallanexEnumorators.ApplicationMode.LockDown Then
                    MessageBox.Show("You do not have privileges to change setting because you are in LockDown mode.'", "Impact", MessageBoxButtons.OK)
                    handlersDetached = False
                    AddHostAppplicationHandlers()
                    AddGridEXHandlers()
                    Exit Sub
                Else
                    Dim selection As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    ' Mobile and desktop designers take the same arguments. Using disposes each
                    ' one once its dialog returns.
                    If Computer.isMobile() Then
                        Using odesigner As New frmDesignerMobile(HostApplication, HostFramework, ApplicationMode, usrGridExGeneric.GridEX, prefChart.ChartControl1, prefPivot.PivotGridControl1, HostTableName, EntityName, EntityManager, Preferences.LoadModulesDataSet(HostFramework), dsColorsRule, AryColorRules, Preferences, PreferencesEntity, EntityViewMode, EntityTabMode, TabKey, VirtualMode, dt)
                            selection = odesigner.ShowDialog(ParentForm)
                        End Using
                    Else
                        Using odesigner As New frmDesigner((HostApplication), HostFramework, ApplicationMode, usrGridExGeneric.GridEX, prefChart.ChartControl1, prefPivot.PivotGridControl1, HostTableName, EntityName, EntityManager, Preferences.LoadModulesDataSet(HostFramework), dsColorsRule, AryColorRules, Preferences, PreferencesEntity, EntityViewMode, EntityTabMode, TabKey, VirtualMode, dt)
                            selection = odesigner.ShowDialog(ParentForm)
                        End Using
                    End If
                    ' The temporary chart and pivot exist only to feed the designer, and they are
                    ' disposed as soon as it closes.
                    prefChart.Dispose()
                    prefPivot.Dispose()
                    IsWindowsTouchScroll = True
                    Try
                        ' Colour rules are reloaded from the preferences file whatever the dialog
                        ' result.
                        RefreshColors(PreferencesEntity.ColorRulesFileName, True)
                    Catch ex As Exception
                        LogError.Write(ex, "OpenGridExDesigner:DoEvents")
                    End Try


                    '' If OK button clicked save preferences, else restore original settings

                    If selection = System.Windows.Forms.DialogResult.OK Then
                        Try
                            GridExFunctions.SetDefaultFilterEditor(FilterEditorJanus)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:SetDefaultFilterEditor")
                        End Try
                        Try
                            'hide/remove all columns not visible.
                            Dim arycolremove As New ArrayList
                            For Each col As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                                If col.Visible = False Then arycolremove.Add(col.Key)
                            Next
                            If arycolremove.Count > 0 Then
                                For Each colkeyremove As String In arycolremove
                                    usrGridExGeneric.GridEX.RootTable.Columns.Remove(colkeyremove)
                                Next
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:remove the not visible")
                        End Try

                        Try
                            ' Saving after the removal means the stored layout holds only the
                            ' visible columns.
                            LayoutSaveGridEx()
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:LayoutSaveGridEx")
                        End Try
                        Try
                            ' Rebuilds the control's components from the new layout. Each step has
                            ' its own Try, so one failure is logged and the remaining steps still
                            ' run.
                            ImpactInitializeComponent()
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:ImpactInitializeComponent")
                        End Try
                        Try
                            ' Clears the grid panel's first pane and drops the sub-entity edit
                            ' control reference after the rebuild.
                            SplitContainerGrid.Panel1.Controls.Clear()
                            usrSubEntityItemEditGallanex = Nothing
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:Controls.Clear")
                        End Try
                        Try
                            ' Reapplies the query only while the filter panel is shown.
                            If uiPanelFilter.Visible = True Then ShowQuery(True)
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:ShowQuery")
                        End Try
                        Try
                            RefreshList()
                        Catch ex As Exception
                            LogError.Write(ex, "OpenGridExDesigner:RefreshList")
                        End Try

                    ElseIf selection = System.Windows.Forms.DialogResult.Cancel Then
                        ' If close button clicked, restore original settings
                        SavePreferences()
                        If uiPanelFilter.Visible = True Then FilterPanelUpdate(uiPanelFilter.Visible)
                        RefreshList()


                    End If

                End If
            End If
            ' The flag is cleared before re-attaching, so if re-attaching throws, the catch does
            ' not try to attach the handlers a second time.
            handlersDetached = False
            AddHostAppplicationHandlers()

            AddGridEXHandlers()

        Catch ex As Exception
            LogError.Write(ex, "OpenGridExDesigner")
            If handlersDetached Then
                AddHostAppplicationHandlers()
                AddGridEXHandlers()
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' At least one group is required. Without one, the user may open Group By, but the method
    ''' still exits without expanding. Errors are logged.
    ''' </summary>
    Private Sub ExpandRows()
        Try
            If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Expanding rows only works when you have a goup selected. Would you like to create a group now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    OpenGroupBy()
                End If
                Exit Sub
            End If
            ' Table view expands group rows; card view expands the cards instead.
            If usrGridExGeneric.GridEX.View = View.Table Then
                usrGridExGeneric.GridEX.ExpandGroups()
                usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
            Else
                usrGridExGeneric.GridEX.ExpandCards()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ExpandRows")
        End Try
    End Sub
    ''' <summary>
    ''' This mirrors ExpandRows: it needs a group and exits after offering Group By. Errors
    ''' are logged.
    ''' </summary>
    Private Sub CollpaseRows()
        Try
            If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Collapsing rows only works when you have a goup selected. Would you like to create a group now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    OpenGroupBy()
                End If
                Exit Sub
            End If
            ' Table view collapses group rows; card view collapses the cards instead.
            If usrGridExGeneric.GridEX.View = View.Table Then
                usrGridExGeneric.GridEX.CollapseGroups()
                usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
            Else
                usrGridExGeneric.GridEX.CollapseCards()
            End If
        Catch ex As Exception
            LogError.Write(ex, "CollpaseRows")
        End Try
    End Sub

#Region "Tagging"
    ''' <summary>
    ''' Tagging is the grid's selection, so Tag All selects every row and Untag All clears the
    ''' selected items.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiButtonTagAll.Click
        Try
            usrGridExGeneric.GridEX.SelectAll()
        Catch ex As Exception
            LogError.Write(ex, "uiButtonTagAll_Click")
        End Try
    End Sub
    Private Sub uibtnUntagAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnUntagAll.Click
        usrGridExGeneric.GridEX.SelectedItems.Clear()
    End Sub
    ''' <summary>
    ''' Acts only for the contact table; the users, job and orders cases do nothing. It needs at
    ''' least one tagged contact.
    ''' </summary>
    Private Sub uibtnEmailSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case HostTableName
                Case ACTData.ACTTableName.ImpactContact
                    'Sends email to current record displayed on screen and any other tagged records
                    Dim currentContactList As ContactList
                    ' Two lists are built: the contact currently on screen, and the tagged
                    ' contacts.
                    currentContactList = HostFramework.Contacts.GetContactAsContactList(GetContactSelected)
                    Dim oContactlist As ContactList = GetContactListSelected(True)
                    If oContactlist.Count > 0 Then
                        Dim strEmailAddressFieldOriginal As String = ""
                        Dim strEmailAddressField As String = ""
                        ' Looks up the business email field. If the descriptor is not found, the
                        ' method ends without sending anything or showing a message.
                        Dim oMutableEntityFieldDescriptor As ContactFieldDescriptor =
                            HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                        If oMutableEntityFieldDescriptor Is Nothing = False Then
                            ' The first tagged contact's address becomes the single recipient for
                            ' the mailto fallback.
                            If oContactlist.Count <> 0 Then _
                                strEmailAddressFieldOriginal = CStr(oMutableEntityFieldDescriptor.GetValue(oContactlist.Item(0)))

                            ' Collects addresses of on-screen contacts other than the first tagged
                            ' one, joined with ";". Two values would give "first;second", and
                            ' contacts with no value are skipped.
                            For Each oContact As Contact In currentContactList
                                If oContact.ID <> oContactlist.Item(0).ID Then
                                    If oMutableEntityFieldDescriptor.GetValue(oContact) Is Nothing = False Then _
                                        strEmailAddressField = strEmailAddressField +
                                            IIf(strEmailAddressField = "", "", ";") +
                                            oMutableEntityFieldDescriptor.GetValue(oContact)
                                End If
                            Next

                            ' When the host's email manager can send, both contact lists go to the
                            ' Outlook email routine. Otherwise the default mail client opens with
                            ' only the first tagged address.
                            If HostApplication.UIEmailManager.CanEmail = True Then
                                'outlook
                                DocEngine.Email.CreateEmailviaOutLook(HostApplication, HostFramework, currentContactList, oContactlist)
                            Else
                                'fall back to the default mail client
                                System.Diagnostics.Process.Start("mailto:" & strEmailAddressFieldOriginal)
                            End If
                        End If
                    Else
                        ' Reached when no contacts are tagged; the on-screen contact alone does
                        ' not start an email.
                        MessageBox.Show("There are no contacts selected to email.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Case ACTData.ACTTableName.ImpactUsers

                Case ACTData.ACTTableName.ImpactJob

                Case ACTData.ACTTableName.ImpactOrders

            End Select
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "uibtnEmailSelected_Click")
        End Try
    End Sub

#End Region


#End Region
End Class
