Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities
Imports Janus.Windows.EditControls

' Written from their callers, as no folder holds them: the lookup kinds of cboType, the editor's Save
' (the controls into its row, the row into the preferences' data set file), its automation load, the
' e-mail body's load, preview, embedded image and a link's attribute.
Partial Public Class frmCampaignEditor

    ''' <summary>The kinds of record source cboType offers (its items' values).</summary>
    Public Enum LookupTypes
        ImpactList = 0
        Group = 1
        ContactQuery = 2
        OpportunityQuery = 3
    End Enum

    ''' <summary>
    ''' Writes the controls into the row and saves the row's data set through the preferences (the kind of this
    ''' editor: campaign, notification or automation). With lAsk (the form closing) the user is asked first: No
    ''' closes without saving, Cancel keeps the form open. False when the save failed or was cancelled.
    ''' </summary>
    Private Function Save(ByVal lAsk As Boolean) As Boolean
        Try
            If lAsk Then
                Select Case MessageBox.Show("Save changes to '" & datarow("Action_Name").ToString & "'?", "Impact", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.No
                        Return True
                    Case DialogResult.Cancel
                        Return False
                End Select
            End If
            Cursor.Current = Cursors.WaitCursor
            Dim row As DataRow = datarow

            ' The records: a group (its ID) or a query file (its path); a list view's SELECT stays as it came.
            Select Case cboType.SelectedValue
                Case LookupTypes.Group
                    If treeGroup.SelectedNode IsNot Nothing Then
                        row("Action_Group") = treeGroup.SelectedNode.Name
                        row("Action_Query") = ""
                    End If
                Case LookupTypes.ContactQuery, LookupTypes.OpportunityQuery
                    If GridEX_Queries.GetRow IsNot Nothing Then
                        row("Action_Query") = GridEX_Queries.GetRow.Cells.Item(2).Text
                        row("Action_Group") = ""
                    End If
            End Select
            row("Email_AutoSendCount") = numAutoSendCount.Text

            ' The update after the action.
            row("Options_UpdateAfter") = chkUpdateAfter.Checked
            If cboFields.SelectedItem IsNot Nothing Then row("Options_UpdateField") = cboFields.SelectedItem.DisplayName
            row("Options_UpdateValue") = UpdateValue.ToString
            row("Options_UpdatewithToday") = UpdateUseToday
            row("Options_CreateHistory") = chkCreateHistory.Checked

            If Me.IsAutomation Then
                If cboActionType.SelectedItem IsNot Nothing Then row("Action_Type") = cboActionType.SelectedValue
                row("RunonStartup") = chkRunonStartup.Checked
                row("RunonShutdown") = chkRunOnShutdown.Checked
                ' Activity
                row("Activity_Type") = SelectedOr(cboActivityType, row("Activity_Type"))
                row("Activity_ScheduledFor") = SelectedOr(cboScheduledFor, row("Activity_ScheduledFor"))
                row("Activity_Priority") = SelectedOr(cboActivityPriority, row("Activity_Priority"))
                row("Activity_Extended") = chkExtend.Checked
                row("Activity_AnchorField") = cboAnchorField.Text
                row("Activity_AnchorOffset") = numDayOffset.Value
                row("Activity_AnchorOffsetType") = cboOffsetType.Text
                row("Activity_AnchorTime") = cboTime.Text
                row("Activity_AnchorMinutes") = numMinutes.Value
                row("Activity_Regarding") = cboRegarding.Text
                ' Note and history
                row("Note_Details") = txtNotesDetails.Text
                row("History_ActivityName") = SelectedOr(cboHistoryTypes, row("History_ActivityName"))
                row("History_Results") = cboHistoryResults.Text
                row("History_Reguaring") = cboHistoryRegarding.Text
                row("History_Details") = txtHistoryDetails.Text
                ' Opportunity
                row("Opportunity_Name") = txtOppName.Text
                row("Opportunity_Process") = cboProcess.Text
                row("Opportunity_Stage") = cboStage.Text
                row("Opportunity_AddProducts") = chkAddProduct.Checked
                row("Opportunity_Product") = cboProducts.Text
                row("Opportunity_Quantity") = numQuantity.Value
                row("Opportunity_Cost") = numCost.Value
                row("Opportunity_Price") = numPrice.Value
                row("Opportunity_Discount") = numDiscount.Value
                ' Document and e-mail templates
                row("Document_Template") = SelectedTemplate(cboTemplatesDocument, row("Document_Template"))
                row("Document_Action") = cboOutputPrinterNames.Text
                row("Email_Subject") = txtEmailSubjectAuto.Text
                row("Email_Template") = SelectedTemplate(cboTemplatesEmailBody, row("Email_Template"))
                row("Email_AttachmentTemplate") = SelectedTemplate(cboTemplatesEmailAttachment, row("Email_AttachmentTemplate"))
                row("Email_AttachmentName") = txtEmailAttachmentName.Text
                row("Email_AutoSendToRecordManager") = chkRecordManager.Checked.ToString.ToUpper
                row("Email_AutoEmailcc") = txtCC.Text
                ' Script
                row("Script_Code") = txtScriptCode.Text
            Else
                row("Email_Subject") = txtEmailSubject.Text
                If oEdit IsNot Nothing Then row("EmailHTMLBody") = htmlEditControl1.DocumentHTML
            End If

            If row.RowState = DataRowState.Detached Then row.Table.Rows.Add(row)
            Select Case AutomationType
                Case GallanexEnumorators.AutomationType.Campaign
                    Preferences.SaveCampaignDataSet(row.Table.DataSet, "")
                Case GallanexEnumorators.AutomationType.Notification
                    Preferences.SaveNotificationDataSet(row.Table.DataSet, "")
                Case GallanexEnumorators.AutomationType.Automation
                    Preferences.SaveAutomationDataSet(row.Table.DataSet, "")
            End Select
            Return True
        Catch ex As Exception
            LogError.Write(ex, "frmCampaignEditor.Save")
            Return False
        End Try
    End Function

    ''' <summary>The selected item's value, else the saved one (nothing selected).</summary>
    Private Shared Function SelectedOr(ByVal cbo As UIComboBox, ByVal saved As Object) As Object
        If cbo.SelectedItem Is Nothing Then Return saved
        Return cbo.SelectedValue
    End Function

    ''' <summary>The selected template's value (its file name without extension), else the saved one.</summary>
    Private Shared Function SelectedTemplate(ByVal cbo As UIComboBox, ByVal saved As Object) As String
        If cbo.SelectedItem Is Nothing Then Return saved.ToString
        Return CType(cbo.SelectedValue, Utilities.Objects.ObjectNamed).Value
    End Function

    ''' <summary>
    ''' Fills the automation panel's lists (actions, activity and history types, users, priorities, anchors,
    ''' processes, products, templates, printers, e-mail fields) and sets them from the row.
    ''' </summary>
    Private Sub PopluateAutomation()
        Try
            Dim row As DataRow = datarow
            PopulateActionsList()
            PopulatePriorityList()
            PopulateScheduleForList()
            PopulateEmailFields()

            cboActivityType.Items.Clear()
            cboHistoryTypes.Items.Clear()
            For Each oType As ActivityType In HostFramework.Activities.GetActivityTypes()
                cboActivityType.Items.Add(New UIComboBoxItem(oType.Name, oType.Name))
                cboHistoryTypes.Items.Add(New UIComboBoxItem(oType.Name, oType.Name))
            Next
            cboAnchorField.Items.Clear()
            For Each anchor As String In New String() {"Today", "Tomorrow", "Next Week", "Next Month", "Next Quarter", "Next Year"}
                cboAnchorField.Items.Add(New UIComboBoxItem(anchor, anchor))
            Next
            For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                If fd.ACTFieldType = Act.Framework.Database.FieldDataType.Date OrElse fd.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                    cboAnchorField.Items.Add(New UIComboBoxItem(fd.DisplayName, fd.DisplayName))
                End If
            Next
            cboOffsetType.Items.Clear()
            cboOffsetType.Items.Add(New UIComboBoxItem("Calendar Days", "Calendar Days"))
            cboOffsetType.Items.Add(New UIComboBoxItem("Business Days", "Business Days"))
            cboTime.Items.Clear()
            cboTime.Items.Add(New UIComboBoxItem("Timeless", "Timeless"))
            For hour As Integer = 7 To 18
                Dim t As String = New DateTime(2000, 1, 1, hour, 0, 0).ToString("h:mmtt").ToLower
                cboTime.Items.Add(New UIComboBoxItem(t, t))
            Next
            cboRegarding.Items.Clear()
            Dim regardingType As ActivityType = HostFramework.Activities.GetActivityType(row("Activity_Type").ToString)
            If regardingType IsNot Nothing Then
                For Each item As Act.Framework.PickLists.PickListItem In HostFramework.Activities.GetRegardingPicklist(regardingType).Items
                    cboRegarding.Items.Add(New UIComboBoxItem(item.Value, item.Value))
                Next
            End If
            cboProcess.Items.Clear()
            For Each oProcess As Process In HostFramework.StageManager.Processes
                cboProcess.Items.Add(New UIComboBoxItem(oProcess.Name, oProcess))
            Next
            cboProducts.Items.Clear()
            For Each oProduct As Product In HostFramework.Products.GetProducts()
                cboProducts.Items.Add(New UIComboBoxItem(oProduct.Name, oProduct.Name))
            Next
            PopulateListtemplates()

            cboActionType.SelectedValue = row("Action_Type").ToString
            chkRunonStartup.Checked = row("RunonStartup")
            chkRunOnShutdown.Checked = row("RunonShutdown")
            cboActivityType.SelectedValue = row("Activity_Type").ToString
            cboScheduledFor.SelectedValue = row("Activity_ScheduledFor").ToString
            cboActivityPriority.SelectedValue = row("Activity_Priority").ToString
            chkExtend.Checked = row("Activity_Extended")
            pnlExtend.Enabled = chkExtend.Checked
            cboAnchorField.Text = row("Activity_AnchorField").ToString
            numDayOffset.Value = row("Activity_AnchorOffset")
            cboOffsetType.Text = row("Activity_AnchorOffsetType").ToString
            cboTime.Text = row("Activity_AnchorTime").ToString
            numMinutes.Value = row("Activity_AnchorMinutes")
            cboRegarding.Text = row("Activity_Regarding").ToString
            txtNotesDetails.Text = row("Note_Details").ToString
            cboHistoryTypes.SelectedValue = row("History_ActivityName").ToString
            cboHistoryResults.Text = row("History_Results").ToString
            cboHistoryRegarding.Text = row("History_Reguaring").ToString
            txtHistoryDetails.Text = row("History_Details").ToString
            txtOppName.Text = row("Opportunity_Name").ToString
            cboProcess.Text = row("Opportunity_Process").ToString
            cboStage.Text = row("Opportunity_Stage").ToString
            chkAddProduct.Checked = row("Opportunity_AddProducts")
            pnlProductDescription.Enabled = chkAddProduct.Checked
            cboProducts.Enabled = chkAddProduct.Checked
            cboProducts.Text = row("Opportunity_Product").ToString
            numQuantity.Value = row("Opportunity_Quantity")
            numCost.Value = row("Opportunity_Cost")
            numPrice.Value = row("Opportunity_Price")
            numDiscount.Value = row("Opportunity_Discount")
            cboOutputPrinterNames.Text = row("Document_Action").ToString
            txtEmailAttachmentName.Text = row("Email_AttachmentName").ToString
            chkRecordManager.Checked = row("Email_AutoSendToRecordManager").ToString.ToUpper = "TRUE"
            txtCC.Text = row("Email_AutoEmailcc").ToString
            txtScriptCode.Text = row("Script_Code").ToString
        Catch ex As Exception
            LogError.Write(ex, "PopluateAutomation")
        End Try
    End Sub

    ''' <summary>Puts the row's e-mail body (EmailHTMLBody) into the HTML editor.</summary>
    Private Sub LoadHTMLFile()
        Try
            htmlEditControl1.DocumentHTML = datarow("EmailHTMLBody").ToString
        Catch ex As Exception
            LogError.Write(ex, "LoadHTMLFile")
        End Try
    End Sub

    ''' <summary>Saves and runs the e-mails as a preview (each opened for review, none sent).</summary>
    Private Sub PreviewEmails()
        Run(True)
    End Sub

    ''' <summary>Inserts an image the user picks into the body at the cursor, embedded as a data URI.</summary>
    Private Sub ImageEmbed()
        Try
            If OpenFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim ext As String = IO.Path.GetExtension(OpenFileDialog1.FileName).TrimStart("."c).ToLower
            If ext = "jpg" Then ext = "jpeg"
            Dim data As String = Convert.ToBase64String(IO.File.ReadAllBytes(OpenFileDialog1.FileName))
            htmlEditControl1.InsertAtCursor("<img src=" & Chr(34) & "data:image/" & ext & ";base64," & data & Chr(34) & " />")
        Catch ex As Exception
            LogError.Write(ex, "ImageEmbed")
        End Try
    End Sub

    ''' <summary>The value of an attribute in an element's HTML (e.g. href of &lt;a href="x"&gt;), "" when absent.</summary>
    Private Shared Function ParseAttribute(ByVal html As String, ByVal attribute As String) As String
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(html, "\b" & System.Text.RegularExpressions.Regex.Escape(attribute) & "\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return String.Empty
        If m.Groups(1).Success Then Return m.Groups(1).Value
        If m.Groups(2).Success Then Return m.Groups(2).Value
        Return m.Groups(3).Value
    End Function

End Class
