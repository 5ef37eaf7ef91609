' Edits math functions and manages automations on an about/settings form. Both live in DataSets
' that Preferences loads and saves. For a math function, the grid row is copied into an editor
' dialog, written back on OK, then persisted, and the grid is refetched.
' RefreshEventAutomationFunctions reloads the automation DataSet from Preferences and rebinds the
' grid to the rows picked by the checked filter radio button; the New handler calls it once the
' campaign editor closes. Delete and Run Now tie an automation row to a Windows Task Scheduler
' task found by a name built from the current database and the row's values.
Imports DevExpress.XtraEditors
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Data
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.ACTData
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.Data

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ' ==========================================================
    ' CLASS-LEVEL REFERENCES
    ' ==========================================================

#Region " Math Functions "
    ''' <summary>
    ''' Copies the selected math-function row into frmMathFunctionEdit and, on OK, writes the edited
    ''' values back, saves the DataSet through Preferences and refetches the grid; any exception,
    ''' such as having no row selected, is logged rather than shown.
    ''' </summary>
    Private Sub OpenMathForm()
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The upper-cased entity key picks the table: a "Company" item becomes "COMPANY" and
            ' maps to Companies, while any value outside the four known names, such as a custom
            ' table's name, maps to Custom_5 with bIsCustom set to True.
            Dim sValue As String = cboMathEntityType.SelectedItem.Value.ToString.ToUpper
            Dim bIsCustom As Boolean = False
            Dim ACTTableName As ACTData.ACTTableName
            Select Case sValue
                Case "CONTACT" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Contacts
                Case "COMPANY" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Companies
                Case "GROUP" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Groups
                Case "OPPORTUNITY" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Opportunities
                Case Else : bIsCustom = True : ACTTableName = ACTData.ACTTableName.Custom_5
            End Select

            Dim f As New frmMathFunctionEdit(HostApplication, HostFramework,
                                         ACTTableName, sValue, Preferences, True, True, Nothing, False, Nothing, HostApplication.CurrentView)


            ' Each column goes through ToString, so a DBNull cell reaches the editor as an empty
            ' string rather than raising an error.
            f.NameText = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Name").ToString
            f.FormulaText = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Formula").ToString
            f.FunctionText = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Functions").ToString
            f.ResultsFieldText = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ResultField").ToString
            f.OverrideFieldText = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("OverRideField").ToString

            ' Flag columns are handed over as text, so any conversion happens on assignment to the
            ' editor's properties.
            f.isActive = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Active").ToString
            f.isRunonStartup = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("RunonStartup").ToString
            f.isActiveFieldChanged = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFieldChanged").ToString
            f.isActiveFormClose = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFormClose").ToString
            f.isActiveFormOpen = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFormOpen").ToString
            f.isActiveFormOpen = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFormOpen").ToString
            f.isActiveFormOpen = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFormOpen").ToString

            f.RunStartup = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("RunStartup").ToString
            f.RunShutdown = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("RunShutdown").ToString


            ' OrderID is copied only when the cell holds a value, so a row without one leaves the
            ' editor's own OrderID as it is; on OK it is written back whatever it then holds.
            If GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("OrderID") Is DBNull.Value Then
            Else
                f.OrderID = GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("OrderID")
            End If

            ' Only an OK result changes the row; Cancel leaves both the grid and the saved DataSet
            ' untouched.
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Name") = f.NameText
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Formula") = f.FormulaText
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Functions") = f.FunctionText
                ' Result and override field names are stored wrapped in square brackets, so a
                ' ResultsFieldText of "Total" is saved as "[Total]".
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ResultField") = "[" + f.ResultsFieldText + "]"
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("OverRideField") = "[" + f.OverrideFieldText + "]"
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("Active") = f.isActive
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("RunonStartup") = f.isRunonStartup
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFieldChanged") = f.isActiveFieldChanged
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFormClose") = f.isActiveFormClose
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("ActiveFormOpen") = f.isActiveFormOpen
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("OrderID") = f.OrderID
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("RunStartup") = f.RunStartup
                GridEX_MathFunctions.GetRow(GridEX_MathFunctions.Row).DataRow.Item("RunShutdown") = f.RunShutdown

                ' The whole DataSet is saved under the combo item's value as it stands, not the
                ' upper-cased copy, and Refetch redraws the grid from the edited row.
                Preferences.SaveMathFunctionsDataSet(Me.dsMathFunctions, cboMathEntityType.SelectedItem.Value.ToString)
                GridEX_MathFunctions.Refetch()
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "OpenEditForm")
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Edit, Delete and Run Now need a selected row; Row is -1 when none is selected, which
    ''' disables all three.
    ''' </summary>
    Private Sub GridEX_Automation_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Automation.SelectionChanged
        UiBtnAutoDelete.Enabled = GridEX_Automation.Row > -1
        UiBtnAutoEdit.Enabled = GridEX_Automation.Row > -1
        UiBtnAutoRunNow.Enabled = GridEX_Automation.Row > -1
    End Sub
    Private Sub GridEX_Automation_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Automation.DoubleClick
        OpenAutomationForm()
    End Sub

    Private Sub GridEX_Automation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Automation.Click

    End Sub

    ''' <summary>
    ''' Reloads the automation DataSet and rebinds the grid to all, scheduled or unscheduled rows,
    ''' depending on the checked radio button; it does nothing when no framework is attached.
    ''' </summary>
    Private Sub RefreshEventAutomationFunctions()
        If HostFramework Is Nothing Then Return

        ' The role is read for the user behind the current user's own contact record;
        ' administrators always get New and get Edit, Delete and History only with a row selected,
        ' while everyone else has all four disabled.
        If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator Then
            UiBtnCampaignNew.Enabled = True
            UiBtnCampaignEdit.Enabled = GridEX_Automation.Row > -1
            UiBtnCampaignDelete.Enabled = GridEX_Automation.Row > -1
            bbCampaignHistory.Enabled = GridEX_Automation.Row > -1
        Else
            UiBtnCampaignNew.Enabled = False
            UiBtnCampaignEdit.Enabled = False
            UiBtnCampaignDelete.Enabled = False
            bbCampaignHistory.Enabled = False
        End If

        AddHandler GridEX_Automation.FormattingRow, AddressOf GridEX_Automation_FormattingRow

        ' The field is replaced on each refresh, so the New and Delete handlers always work on the
        ' most recently loaded copy of the saved automations.
        dsAutomationFunctions = Preferences.GetAutomationDataSet("")

        ' The row index is saved and set again after rebinding, so the same position stays
        ' selected; when the filtered list differs, that position may now hold another automation.
        Dim iRow As Integer = GridEX_Automation.Row
        If radAutoAll.Checked = True Then
            GridEX_Automation.SetDataBinding(dsAutomationFunctions.Tables(0), "")

        ElseIf radAutoScheduled.Checked = True Then
            ' CopyToDataTable throws on an empty set of rows, so the match count is checked first
            ' and the grid is bound to Nothing when no automation has a schedule. The filtered
            ' grid shows a copy, not the rows of dsAutomationFunctions.
            If dsAutomationFunctions.Tables(0).Select("(Active_Schedule <> '')").Length > 0 Then
                GridEX_Automation.SetDataBinding(dsAutomationFunctions.Tables(0).Select("(Active_Schedule <> '')").CopyToDataTable, "")
            Else
                GridEX_Automation.SetDataBinding(Nothing, "")
            End If

        ElseIf radAutoNonSchedule.Checked = True Then
            If dsAutomationFunctions.Tables(0).Select("(Active_Schedule = '')").Length > 0 Then
                GridEX_Automation.SetDataBinding(dsAutomationFunctions.Tables(0).Select("(Active_Schedule = '')").CopyToDataTable, "")
            Else
                GridEX_Automation.SetDataBinding(Nothing, "")
            End If
        End If
        GridEX_Automation.Row = iRow


    End Sub

    ''' <summary>
    ''' Prepares default automation values, asks for an ID and name, rejects a name already in use,
    ''' then opens the campaign editor and reloads the list.
    ''' </summary>
    Private Sub UiBtnAutoNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAutoNew.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sValue As String = String.Empty
            Dim bIsCustom As Boolean = False
            Dim ACTTableName As ACTData.ACTTableName
            ' sValue is empty here, so the Case Else branch runs and ACTTableName becomes Custom_5
            ' with bIsCustom True; that table is what the campaign editor receives.
            Select Case sValue
                Case "CONTACT" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Contacts
                Case "COMPANY" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Companies
                Case "GROUP" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Groups
                Case "OPPORTUNITY" : bIsCustom = False : ACTTableName = ACTData.ACTTableName.Opportunities
                Case Else : bIsCustom = True : ACTTableName = ACTData.ACTTableName.Custom_5
            End Select

            Dim row As DataRow = dsAutomationFunctions.Tables(0).NewRow

            row("Guid") = Guid.Empty
            ' The ID is the hash of the current time's text, shown as upper-case hex: a hash of
            ' 255 gives "FF", and a negative hash such as -1 gives "FFFFFFFF".
            row("ID") = DateTime.Now.ToString.GetHashCode.ToString("x").ToUpper
            row("Active") = False
            row("Active_Schedule") = ""
            row("RunonStartup") = False
            row("RunonShutdown") = False
            row("Action_Query") = ""
            row("Action_Name") = "Untitled"
            row("Options_UpdateAfter") = False
            row("Options_UpdateField") = ""
            row("Options_UpdateValue") = ""
            row("Options_UpdatewithToday") = False
            row("Options_CreateHistory") = False
            row("Activity_Priority") = "Medium"
            row("Action_Type") = "ACTIVITY"
            row("Activity_Type") = "Call"
            row("Activity_Extended") = False
            row("Activity_Regarding") = ""
            row("Activity_AnchorField") = "Today"
            row("Activity_AnchorTime") = "9:00am"
            row("Activity_AnchorOffset") = 0
            row("Activity_AnchorMinutes") = 15
            row("Activity_AnchorOffsetType") = "Calendar Days"
            row("Activity_Notes") = ""
            row("Activity_ScheduledFor") = ""
            row("Note_Details") = ""
            row("History_ActivityName") = "Call"
            row("History_Results") = "Call Completed"
            row("History_Reguaring") = ""
            row("History_Details") = ""
            row("Opportunity_Name") = "New Opportunity"
            row("Opportunity_Stage") = ""
            row("Opportunity_Process") = ""
            row("Opportunity_AddProducts") = False
            row("Opportunity_Product") = ""
            row("Opportunity_Quantity") = 1
            row("Opportunity_Cost") = 0
            row("Opportunity_Price") = 0
            row("Opportunity_Discount") = 0
            row("Document_Template") = ""
            row("Document_Action") = ""
            row("Document_Format") = "Convert to Word.PDF"
            row("Document_EmailTemplate") = ""
            row("Document_EmailWho") = ""
            row("Email_Subject") = ""
            row("Email_Template") = ""
            row("Email_Action") = "Convert to Word.PDF"
            row("Email_Format") = "AS BODY"
            row("Email_AttachmentTemplate") = ""
            row("Email_AttachmentName") = ""
            row("Email_EmailWho") = ""
            row("Email_AutoSendEmailFlds") = ""
            row("Email_AutoSendToRecordManager") = ""
            row("Email_AutoSendToManual") = ""
            row("Email_AutoEmailTo") = ""
            row("Email_AutoEmailcc") = ""
            row("Email_AutoEmailbcc") = ""
            row("Email_AutoSMTPEmailClient") = ""
            row("Email_AutoSendCount") = "20"
            row("Email_AutoSMTPEmailAddress") = ""
            row("Email_AutoSMTPFromAddress") = ""
            row("Email_AutoSMTPClient") = ""
            row("Email_AutoSMTPPort") = ""
            row("Email_AutoSMTPUserName") = ""
            row("Email_AutoSMTPPassword") = ""
            row("Email_AutoEnableSsl") = ""
            row("Script_Name") = ""
            row("Script_Code") = ""
            ' TotalCount, SentCount and GroupName are set only when the loaded schema has a
            ' TotalCount column, because writing to a column that does not exist would throw.
            If row.Table.Columns("TotalCount") IsNot Nothing Then
                row("TotalCount") = 0
                row("SentCount") = 0
                row("GroupName") = ""

            End If
            row("Options_PageColor") = ""
            row("Options_CSS") = ""

            ' The name dialog gets its own time-hash ID, and it is f.ActionID and f.ActionName,
            ' not the values in row, that reach the campaign editor.
            Dim f As New Toolkit.frmNotificationName(HostApplication, HostFramework, ACTData.ACTTableName.Contacts)
            f.ActionID = DateTime.Now.ToString.GetHashCode.ToString("x").ToUpper
            f.ActionName = "Untitled"


            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The first existing automation with exactly the entered name shows a message and
                ' ends the handler before the editor opens.
                For Each dr As DataRow In dsAutomationFunctions.Tables(0).Rows
                    If dr("Action_Name") = f.ActionName Then
                        MessageBox.Show("Name already exists.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Next

                ' The editor receives the live DataSet, the new ID and name, and the file from
                ' PADFileToOpen; the refresh afterwards reloads from Preferences, so what the
                ' editor saved appears in the grid.
                Dim f1 As New Toolkit.frmCampaignEditor(HostApplication, HostFramework, ACTTableName, "", Preferences, GallanexEnumorators.AutomationType.Automation, _
                 Me.dsAutomationFunctions, f.ActionID, f.ActionName, "", "", HostApplication.PADFileToOpen, True)

                f1.ShowDialog(HostApplication)
                RefreshEventAutomationFunctions()

            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnAutoNew_Click_1")
        End Try
    End Sub

    Private Sub UiBtnAutoEdit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAutoEdit.Click
        OpenAutomationForm()
    End Sub
    Private Sub UiBtnAutoDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAutoDelete.Click
        Try

            ' The prompt names the selected automation, and Yes is the default button.
            If MessageBox.Show("Are you sure you want to remove '" + GridEX_Automation.GetRow(GridEX_Automation.Row).DataRow.Item("Action_Name") + "' ?",
                               "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                ' DataRow.Row unwraps the grid's DataRowView to the underlying DataRow, which may
                ' belong to a filtered copy rather than to dsAutomationFunctions.
                Dim dr As DataRow = GridEX_Automation.GetRow().DataRow.Row

                ' Note: the scheduled task of an automation uses its unique ID in the task name.

                Dim sTaskName As String = "ACT Automation " + HostFramework.CurrentDatabase + " " + dr("ID")

                ' Any failure to delete the task, for example when no task has that name, is
                ' ignored so that the automation row is still removed.
                Try
                    TaskService.RootFolder.DeleteTask(sTaskName)
                Catch ex As Exception

                End Try

                Dim drTarget As DataRow = dr
                ' With a filter on, the grid is bound to a copied table, so the matching row in
                ' dsAutomationFunctions is found by both ID and Action_Name before removal.
                If dr.Table IsNot dsAutomationFunctions.Tables(0) Then
                    For Each r As DataRow In dsAutomationFunctions.Tables(0).Rows
                        If r("ID").Equals(dr("ID")) AndAlso r("Action_Name").Equals(dr("Action_Name")) Then drTarget = r : Exit For
                    Next
                End If
                dsAutomationFunctions.Tables(0).Rows.Remove(drTarget)
                ' The DataSet is saved before the refetch so that the grid and the stored
                ' preferences agree.
                Preferences.SaveAutomationDataSet(Me.dsAutomationFunctions, "")


                GridEX_Automation.Refetch()
            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnAutoDelete_Click")

        End Try
    End Sub
    ''' <summary>
    ''' Active automations are run by starting their Task Scheduler task in the background; inactive
    ''' ones are run directly here after the user confirms the record count of their query.
    ''' </summary>
    Private Sub UiBtnAutoRunNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAutoRunNow.Click
        Try
            Dim dr1 As DataRowView = GridEX_Automation.GetRow(GridEX_Automation.Row).DataRow

            If CBool(dr1.Item("Active")) Then

                If MessageBox.Show("Run the automation named '" + dr1.Item("Action_Name") + "' now ?" + vbCr + vbCr + "NOTE - It runs in the background and can take a few minutes to update inside Act.",
                                   "Automation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    Dim dr As DataRow = GridEX_Automation.GetRow().DataRow.Row

                    ' NOTE: integrity checks added.
                    Dim sTaskName As String = String.Empty

                    ' Safely extract the schedule name from the data row
                    If dr IsNot Nothing AndAlso Not dr.IsNull("Active_Schedule") Then
                        ' Active_Schedule is tried first as the task name, trimmed; a null value
                        ' leaves the name empty.
                        sTaskName = Convert.ToString(dr.Item("Active_Schedule")).Trim
                    End If

                    ' The True argument searches every task folder, not just the root.
                    Dim oTask As Microsoft.Win32.TaskScheduler.Task = TaskService.FindTask(sTaskName, True)

                    ' Not found? Try the 'ACT Campaign' name (this accounts for multi DB settings)
                    ' Only build this string if we actually need to search
                    If oTask Is Nothing Then
                        ' Fallback name example: database "Sales", name "Follow up" and ID "1A2B"
                        ' give "ACT Campaign Sales Follow up 1A2B".
                        sTaskName = "ACT Campaign " + HostFramework.CurrentDatabase + " " + dr.Item("Action_Name") + " " + dr.Item("ID").ToString
                        oTask = TaskService.FindTask(sTaskName, True)
                    End If

                    If oTask IsNot Nothing Then
                        oTask.Run()
                    Else
                        ' The error names the last task name tried, which is the fallback name
                        ' whenever the first lookup failed.
                        MessageBox.Show("Could not find/run " & sTaskName & ". It may have been manually deleted.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End If
            Else
                Dim QueryCount As Integer = 0
                ' The query is looked up in the workgroup's queries folder under whatever
                ' Computer.JustFileName returns for the stored Action_Query, so any folder
                ' recorded in that value is not used.
                Dim sQueryPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\queries\" + Computer.JustFileName(dr1.Item("Action_Query"))


                ' A missing query file ends the handler before any count is taken or any prompt to
                ' run is shown.
                If Not System.IO.File.Exists(sQueryPath) Then
                    MessageBox.Show("could not find the file named: " & sQueryPath, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub

                Else
                    QueryCount = Classes.Contacts.GetQueryCount(HostFramework, sQueryPath)
                End If

                ' The prompt shows the query's record count and the Email_AutoSendCount cap, which
                ' new rows set to "20".
                If MessageBox.Show("Run '" + dr1.Item("Action_Name") + "' on " + QueryCount.ToString + " records now ?" + vbCr + vbCr + vbCr + "The maximum records affected is limited to " + dr1.Item("Email_AutoSendCount") + ".", "Automation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    ' The automation is started by its ID, and the completion message appears once
                    ' OnSchedule returns.
                    Toolkit.Automation.OnSchedule(HostFramework, dr1.Item("ID"), False)
                    MessageBox.Show("Automation completed.", "Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If


            End If

        Catch ex As Exception
            ' Any exception, including one from having no selected row, is logged under this
            ' handler's name instead of being shown.
            LogError.Write(ex, "UiBtnAutoRunNow_Click")
        End Try
    End Sub

End Class
