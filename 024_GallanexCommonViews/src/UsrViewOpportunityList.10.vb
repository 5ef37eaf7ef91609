Imports Act.Framework
Imports Act.Framework.Telemarketing
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Systems
Imports Act.Framework.MutableEntities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Persistence
Imports Act.Framework.BusinessRules
Imports Act.Framework.Documents
Imports Act.Framework.Corporate
Imports Act.Framework.ExchangeRates
Imports Act.Framework.Views
Imports Act.Framework.Definitions
Imports Act.Framework.Framework
Imports Act.Framework.Features
Imports Act.Framework.CustomEntities


Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports System.Reflection
Imports System.IO
Imports System.Collections


Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl


#Region " Constructor "

#End Region

#Region " Properties "

#End Region

#Region " Module / Shared Region "

#End Region

#Region " Properties / Variables Region "

#End Region

#Region " Load Region "

#End Region

#Region " Browse Region "

    ''' <summary>
    ''' Picks a flat or hierarchical export, writes it to export.xls, then opens the file in Excel
    ''' through late-bound COM so the user can view or save it.
    ''' </summary>
    Private Sub ExportToExcel()
        Try
            ' Users without the list-view export feature get a message, and no file is written.
            If Me.HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                System.Windows.Forms.MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim bExportChildren As Boolean = False

            'Check to see if children should be expanded.
            Try
                ' Only the first child table is inspected. If any of its columns is visible, the
                ' hierarchical GridEX exporter is used. If this check throws, the error is logged
                ' and bExportChildren stays False, so the flat HTML export runs instead.
                If Me.usrGridExOpps.GridEX_Opps.RootTable.ChildTables.Count <> 0 Then
                    Dim oGridEXColumn As Janus.Windows.GridEX.GridEXColumn
                    For Each oGridEXColumn In Me.usrGridExOpps.GridEX_Opps.RootTable.ChildTables.Item(0).Columns
                        If oGridEXColumn.Visible = True Then
                            bExportChildren = True
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "mnuExport2Excel_Click:DisplayChildren")
            End Try

            Dim myEXCEL As Object

            ' The file name is fixed in the user's Personal folder, so each export writes over the
            ' previous one.
            Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\export.xls"
            If bExportChildren = True Then
                ' The helper's return value replaces path, so the file that gets opened is
                ' whatever the exporter reports, not necessarily the name built above.
                path = ExportToExcelGridEXExporter(Me.usrGridExOpps.GridEX_Opps, path)
            Else
                path = ExportToHTML(Me.usrGridExOpps.GridEX_Opps, path)
            End If

            ' Excel is launched only when the reported file exists; otherwise the method ends
            ' silently.
            If System.IO.File.Exists(path) = True Then
                ' CreateObject throws if no Excel.Application COM class is registered, and that
                ' lands in the outer Catch.
                myEXCEL = CreateObject("Excel.Application")
                myEXCEL.Workbooks.Open(path)
                myEXCEL.Visible = True
                ' Only drops this local reference; the Excel instance stays open and visible for
                ' the user.
                myEXCEL = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "ExportToExcel")
            ' Every failure in this method, including a missing Excel, is logged and shown ahead
            ' of this message.
            System.Windows.Forms.MessageBox.Show(ex.Message & vbCr & vbCr & "Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", Windows.Forms.MessageBoxButtons.OK)
        End Try
    End Sub

#End Region

#Region " Form / General Region "

    ''' <summary>
    ''' Only the exact string "TRUE" enables editing. Any other value, including "true" or Nothing,
    ''' makes the grid read-only. The focus cell is white while editing and a light blue vertical
    ''' gradient while read-only.
    ''' </summary>
    Public Sub Gridex_AllowEdit(ByVal Allow As String)
        Try
            'DONT CHANGE THIS CODE THIS IS THE ONLY WAY I COULD SOLVE THE PROBLEM MAKING THE ROWS 
            'EDITABLE JUST WHAT THEY USER WANTED TO DO.

            If Allow = "TRUE" Then
                Me.usrGridExOpps.GridEX_Opps.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.BackColor = System.Drawing.Color.White
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.White
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
            Else
                Me.usrGridExOpps.GridEX_Opps.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(200, 235, 252)
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(193, 219, 252)
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
                Me.usrGridExOpps.GridEX_Opps.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
            End If

            ' AllowEdit and the focus style above are applied even when there is no host or no
            ' logon. Only the column-type switching below needs the framework.
            If HostApplication Is Nothing Then Exit Sub
            If Not HostFramework.IsLoggedOn Then Exit Sub

            Dim oField As ActivityFieldDescriptor
            ' If this array is empty, the inner loop never runs, so even the ScheduledWith column
            ' keeps its current column type.
            Dim ofieldDescriptors As DBFieldDescriptor() = HostFramework.Activities.GetFieldDescriptors
            Dim ix As Integer


            For ix = 0 To ofieldDescriptors.Length - 1

                ' CType throws InvalidCastException for a descriptor that is not an
                ' ActivityFieldDescriptor. The Catch logs it, and the remaining columns keep their
                ' types.
                oField = CType(ofieldDescriptors(ix), ActivityFieldDescriptor)


                Dim oColumn As Janus.Windows.GridEX.GridEXColumn
                For Each oColumn In Me.usrGridExOpps.GridEX_Opps.RootTable.Columns
                    ' The ScheduledWith column is switched on every pass of the descriptor loop,
                    ' whatever the field descriptor is.
                    If oColumn.DataMember = "ScheduledWith" Then
                        If Allow = "TRUE" Then
                            oColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                        Else
                            oColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Static
                        End If
                    End If

                    ' A column matches a descriptor only when its Key equals the field Name
                    ' exactly. Only descriptors with ACTFieldType 16 or 6 switch the column
                    ' between Text and Static.
                    If oField.Name = oColumn.Key Then
                        If oField.ACTFieldType = 16 Or oField.ACTFieldType = 6 Then
                            If Allow = "TRUE" Then
                                oColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                            Else
                                oColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Static
                            End If
                        End If

                    End If
                Next
            Next

        Catch ex As Exception
            LogError.Write(ex, "Gridex_AllowEdit") : Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current layout, shows the layouts dialog, then reloads a layout. On OK, the layout
    ''' chosen in the dialog is loaded. On any other result, the layout saved here is loaded again.
    ''' The current layout file is keyed by EntityViewMode.ToString, so each view mode keeps its
    ''' own.
    ''' </summary>
    Sub OpenSelectLayouts(ByVal lAddNew As Boolean)
        ' This call is outside the Try, so a failure while saving reaches the caller instead of
        ' being logged here.
        Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), Me.usrGridExOpps.GridEX_Opps)
        Try
            Dim oForm As New frmLayoutsOLP(Me.HostApplication, Me.HostFramework, Me, Me.PreferencesOLP, lAddNew)
            oForm.SetGrid(Me.usrGridExOpps.GridEX_Opps)
            If oForm.ShowDialog() = DialogResult.OK Then
                ' For example, choosing "Pipeline" in the list makes the current layout file
                ' "Pipeline.Layout" under AppLayoutFolder. It is also stored under the
                ' "CurrentLayout" preference so the choice persists.
                Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString) = oForm.ListBox1.SelectedItem & ".Layout"
                GridExLoadLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutFactory, Me.usrGridExOpps.GridEX_Opps, Me.HostFramework, GetDataMembersColorRule, ACTData.ACTTableName.ACT_OPPORTUNITY, Nothing)
                Me.PreferencesOLP.SetValue("CurrentLayout", Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString))
            Else
                GridExLoadLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutFactory, Me.usrGridExOpps.GridEX_Opps, Me.HostFramework, GetDataMembersColorRule, ACTData.ACTTableName.ACT_OPPORTUNITY, Nothing)
            End If
            ' Loading any layout can reset edit settings, so the grid is forced back to read-only
            ' before the filter editor reloads and the list refreshes.
            Gridex_AllowEdit("FALSE")
            FilterEditor1.Reload()
            RefreshOpportunityListPlus()
            oForm.Close()
        Catch ex As Exception
            LogError.Write(ex, "GridExLayoutClick")
        End Try
    End Sub

    ''' <summary>
    ''' Shares the feature check with ExportToExcel. The export itself is delegated to
    ''' GridExFunctions.Export with the grid and oDSOpportunities, and the returned file is opened
    ''' with its shell-associated program.
    ''' </summary>
    Public Sub ExportTo()
        Try
            If Me.HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                System.Windows.Forms.MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim sFile As String = ""
            sFile = Gallanex.Common.GridEx.GridExFunctions.Export(Me.usrGridExOpps.GridEX_Opps, oDSOpportunities)

            ' File.Exists returns False for an empty or missing path, so an export that produced
            ' no file opens nothing.
            If File.Exists(sFile) Then
                System.Diagnostics.Process.Start(sFile)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
        End Try
    End Sub

#End Region

#Region " Open Process in Dialog "

    Public Sub ShowLookupRules(ByVal cFilename As String, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)

    End Sub

    ''' <summary>
    ''' Applies one set of field changes to every selected record row. Each opportunity is saved
    ''' separately, so the ones already updated stay saved if a later one throws.
    ''' </summary>
    Sub OpenUpdateOpportunities()
        Try
            Dim oForm As New UpdateOpportunities(Me.HostFramework, Me.HostApplication)

            ' The count includes every selected item, including group rows. For example, three
            ' records plus one group header read "Update 4 opportunities?", yet only three are
            ' updated.
            oForm.SetLblText("Update " & Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count.ToString & " opportunities?")
            oForm.SetbtnText("Update Now")

            ' Any result other than OK leaves every opportunity untouched.
            If Not oForm.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub


            Dim oSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem
            Dim Opportunity As Opportunity

            For Each oSelectedItem In Me.usrGridExOpps.GridEX_Opps.SelectedItems
                If oSelectedItem.RowType <> Janus.Windows.GridEX.RowType.Record Then Continue For
                ' Each record row is resolved to its entity through the OpportunityID column of
                ' the underlying data row. Only the fields the dialog flagged for update are
                ' assigned.
                Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, oSelectedItem.GetRow().DataRow.Item("OpportunityID"))

                If oForm.UpdateStatus Then Opportunity.Status = oForm.GetOppStatus
                If oForm.UpdateProbability Then Opportunity.Probability = oForm.GetOppProbability
                If oForm.UpdateOpenDate Then Opportunity.OpenDate = oForm.GetOppOpenDate
                If oForm.UpdateEstCloseDate Then Opportunity.EstimatedCloseDate = oForm.GetOppEstCloseDate
                If oForm.UpdateActualDate Then Opportunity.ActualCloseDate = oForm.GetOppActualCloseDate
                If oForm.UpdateProcessStage Then Opportunity.Stage = oForm.GetOppStage
                If oForm.UpdateRecordManager Then Opportunity.SetRecordManager(oForm.GetOppRecordManager)
                Opportunity.Update()
            Next

            ' Runs only after all rows succeed; an exception skips the refresh.
            RefreshOpportunityListPlus()

        Catch ex As Exception
            LogError.Write(ex, "OpenUpdateOpportunities") : Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Hands the colour-rule editor the current rules, the grid, the row positions and the rules
    ''' dataset. Afterwards, colours are rebound from the colour-rules file whatever the dialog
    ''' returned.
    ''' </summary>
    Public Sub OpenColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try
            Dim bPullProductFields As Boolean = IIf(Me.PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)
            Dim cDisplayProductField As String = Me.PreferencesOLP.GetValue("DisplayProductFields").ToString.ToUpper
            Dim oForm As New frmRulesOLP(Me.HostApplication, Me.HostFramework, Me, Me.PreferencesOLP)
            oForm.AryConditions = Me.AryOpportunityColorRules
            oForm.oGrid = Me.usrGridExOpps.GridEX_Opps
            oForm.CurrentRow = CurrentRow
            oForm.FirstRow = FirstRow
            oForm.oDataSetRule = Me.oDSTasksColorsRules
            oForm.TableNameRule = PreferencesOLP.xmlFileNameColorRules
            oForm.ShowDialog(Me.usrGridExOpps.GridEX_Opps.RootTable)
            BindColorsGridEx(PreferencesOLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub

    ''' <summary>
    ''' Prints one opportunity and uses its Name as the document name. Document-engine preferences
    ''' are read from a folder under the user's documents folder.
    ''' </summary>
    Public Shared Sub OpenDialogPrint(ByVal HostApplication As Act.UI.ActApplication, _
                                      ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                                      ByVal Preferences As Gallanex.Common.Classes.Preferences_OpportunityList)
        Try
            Gallanex.Common.DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, Opportunity, Opportunity.Name, Preferences, New Gallanex.Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\"))

        Catch ex As Exception
            LogError.Write(ex, "OpenDialogPrint") : Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Merges each selected record row into a document. It can also take a next number from a
    ''' series and stamp it into the opportunity. The cursor and the progress bar are restored on
    ''' both the normal path and the error path.
    ''' </summary>
    Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)
        Dim oCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        Try

            ' Shows the progress bar only for more than five items. For example, six selected
            ' items show a bar with Maximum 6, while five or fewer show none.
            If Not Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count = 0 Then
                'Open Progress Bar
                If Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count > 5 Then
                    Me.oProgressBar = New frmProgressBar
                    Me.oProgressBar.Text = "Gallanex.UI.Impact.v4: Merging"
                    Me.oProgressBar.Visible = True
                    Me.oProgressBar.ProgressBar1.Value = 0
                    Me.oProgressBar.ProgressBar1.Maximum = Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count
                    Me.oProgressBar.Show()
                    Me.oProgressBar.Refresh()
                End If

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim iMax As Integer = Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count
                Dim iCount As Integer = 0

                Dim oSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem
                Dim Opportunity As Opportunity
                ' lCreate decides per row whether a document is produced. It starts True, and only
                ' a cancelled number dialog turns it off.
                Dim lCreate As Boolean
                Dim cName As String
                For Each oSelectedItem In Me.usrGridExOpps.GridEX_Opps.SelectedItems
                    iCount = iCount + 1

                    If oSelectedItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        If Me.oProgressBar Is Nothing = False Then
                            If Me.oProgressBar.Visible = True Then
                                Me.oProgressBar.ProgressBar1.PerformStep()
                            End If
                        End If

                        Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, oSelectedItem.GetRow().DataRow.Item("OpportunityID"))

                        lCreate = True
                        cName = Opportunity.Name


                        ' When document numbering is on, the number picked in frmNextNumber
                        ' becomes the document name. It is written into the field named by the
                        ' "SeriesSwitch.Documents.IncrementField" preference.
                        If PreferencesOLP.GetValue("SeriesSwitch.Documents") = "TRUE" Then
                            Dim oForm As New frmNextNumber(Me.HostApplication, Me.HostFramework, Opportunity, Me.PreferencesOLP)
                            If oForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                cName = oForm.SelectedNumber
                                Dim oFieldDescriptor As MutableEntityFieldDescriptor = Nothing
                                oFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, Me.PreferencesOLP.GetValue("SeriesSwitch.Documents.IncrementField"))
                                ' A missing field descriptor skips the stamping. A failure while
                                ' stamping is logged but does not stop the document from being
                                ' created.
                                If oFieldDescriptor Is Nothing = False Then
                                    Try
                                        oFieldDescriptor.SetValue(Opportunity, cName)
                                        Opportunity.Update()
                                    Catch ex As Exception
                                        LogError.Write(ex, "MergeDocument:StamppedFieldDescriptor")
                                    End Try
                                End If
                            Else
                                ' Cancelling the number dialog skips only this opportunity; the
                                ' loop goes on with the rest.
                                lCreate = False
                            End If
                        End If

                        If lCreate Then
                            Gallanex.Common.DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, Opportunity, cName, Me.PreferencesOLP, New Gallanex.Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\"))
                        End If
                    Else
                        If Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count = 0 Then
                            System.Windows.Forms.MessageBox.Show("Please select a row from the list to merge into the template.", "Gallanex.UI.Impact.v4", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Next

                ' oProgressBar is a field and is never reset to Nothing. Once created, it is
                ' closed again by later calls even if they showed no bar.
                If Not Me.oProgressBar Is Nothing Then
                    Me.oProgressBar.Close()
                End If
                System.Windows.Forms.Cursor.Current = oCursor

                ' Merging may have written stamped numbers back to opportunities, so the list is
                ' refreshed afterwards.
                RefreshOpportunityListPlusChanges()

            Else
                If Me.usrGridExOpps.GridEX_Opps.SelectedItems.Count = 0 Then
                    System.Windows.Forms.MessageBox.Show("Please select a row from the list to merge into the template.", "Gallanex.UI.Impact.v4", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' The error path restores the saved cursor and closes the bar, so the control is not
            ' left looking busy.
            LogError.Write(ex, "MergeDocument")
            If Not Me.oProgressBar Is Nothing Then
                Me.oProgressBar.Close()
            End If
            System.Windows.Forms.Cursor.Current = oCursor
            Exit Sub
        End Try
    End Sub

#End Region

#Region " Grid Custom / Grid Actions Region "

    ''' <summary>
    ''' Grid handlers are detached while the layout is saved and the column chooser is open, then
    ''' attached again on both dialog outcomes. Column changes take effect by reloading the saved
    ''' layout merged with the factory base layout.
    ''' </summary>
    Public Sub GridExShowFields()
        Try
            ' In Lists mode, the ACT context menu is closed first so it does not stay open over
            ' the column dialog.
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Lists Then
                Me.ContextMenuACT.Close()
            End If

            Me.usrGridExOpps.GridEXRemoveHandlers()
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), Me.usrGridExOpps.GridEX_Opps)
            Dim oForm As New frmSelectColumnsParentChild(Me.HostApplication, Me.HostFramework, Me, Me.PreferencesOLP)
            ' Every result except Cancel counts as accepting the column changes.
            If Not oForm.ShowDialog(Me.usrGridExOpps.GridEX_Opps, Me.ParentForm) = Windows.Forms.DialogResult.Cancel Then
                GridExLoadLayouts(Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), Me.PreferencesOLP.AppLayoutFolder & Me.PreferencesOLP.xmlFileNameBaseLayoutFactory, Me.usrGridExOpps.GridEX_Opps, Me.HostFramework, GetDataMembersColorRule, ACTData.ACTTableName.ACT_OPPORTUNITY, Nothing)
                Me.usrGridExOpps.GridEXAddHandlers()
                RefreshOpportunityListPlus()
            Else
                Me.usrGridExOpps.GridEXAddHandlers()
            End If


        Catch ex As Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub

    ''' <summary>
    ''' Has the event-handler signature, so it can be wired directly to a menu or button Click. It
    ''' passes the grid, the preferences and the current database to PrintPreview.
    ''' </summary>
    Public Sub GridExPrintPreview(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            PrintPreview(Me.HostApplication, Me.usrGridExOpps.GridEX_Opps, Me.PreferencesOLP, Me.HostFramework.CurrentDatabase)

        Catch ex As Exception
            LogError.Write(ex, "GridExPrintPreview")
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try, so errors from the preferences or the dialog reach the caller.
    ''' </summary>
    Public Sub GridExShowSort()
        ' PullProductFields counts as on only when stored as exactly "TRUE". DisplayProductFields
        ' is upper-cased before frmSort receives it.
        Dim bPullProductFields As Boolean = IIf(Me.PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)
        Dim cDisplayProductField As String = Me.PreferencesOLP.GetValue("DisplayProductFields").ToString.ToUpper
        Dim oForm As New frmSort(ACTData.ACTTableName.ACT_OPPORTUNITY, bPullProductFields, cDisplayProductField)
        oForm.ShowDialog(Me.usrGridExOpps.GridEX_Opps, Me.ParentForm)
    End Sub

    ''' <summary>
    ''' Opens the group-by dialog on the opportunity grid, owned by the parent form. Like
    ''' GridExShowSort, it has no error handling of its own.
    ''' </summary>
    Public Sub GridExShowGroupBy()
        Dim bPullProductFields As Boolean = IIf(Me.PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)
        Dim cDisplayProductField As String = Me.PreferencesOLP.GetValue("DisplayProductFields").ToString.ToUpper
        Dim oForm As New frmGroupBy(Me.usrGridExOpps.GridEX_Opps)
        oForm.ShowDialog(Me.ParentForm)
    End Sub

#End Region

#Region " Grid Events "

   ''' <summary>
   ''' One handler serves the KeyUp of six grids. A refresh requested by a multiple selection is
   ''' therefore deferred until the user releases a key in any of them.
   ''' </summary>
   Private Sub GridEX_KeyUp(ByVal sender As Object, _
                             ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEXAvailUsers.KeyUp, GridEXStatus.KeyUp, GridEXDateRange.KeyUp, GridEX_Options.KeyUp, GridEX_FilesDataRules.KeyUp, GridEXColorRules.KeyUp
        Try
            If Me.NeedToRefreshAfterSelectingMultiples Then
                ' The flag is cleared before the refresh, so each request refreshes once. If the
                ' refresh throws, the request is dropped rather than retried on the next key.
                Me.NeedToRefreshAfterSelectingMultiples = False
                Me.RefreshOpportunityListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_KeyUp")
        End Try
    End Sub

#End Region

End Class
