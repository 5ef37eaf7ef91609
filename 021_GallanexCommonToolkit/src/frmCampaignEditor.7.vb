' Handles toolbar and control events for the email action record that the editor holds in datarow.
' Save As copies that row into a new row of the same DataSet after a naming dialog, writes the
' whole DataSet back through Preferences according to AutomationType, and closes the form with OK.
' Run saves first. It then either starts the matching scheduled task or, after a confirmation,
' runs the action at once through the campaign, notification or automation OnSchedule entry point.
' InsertPageLink loads any link at the cursor into a dialog and writes back an href whose query
' holds tracking pairs and then custom pairs. Selection and send-count changes all lead to
' UpdateTotalCount.
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports DevExpress.XtraBars
Imports Zoople.HTMLEditControl

Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form


#Region "Actions"
    ''' <summary>
    ''' Duplicates the record being edited as a new row in the first table of the DataSet that owns
    ''' datarow, then saves that DataSet and closes the editor. Nothing is added or saved if the
    ''' naming dialog is cancelled.
    ''' </summary>
    Private Sub bbSaveAs_ItemClick(sender As Object, e As ItemClickEventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim strTable = ""
            Dim lNoContact As Boolean = False
            Dim lType As Gallanex.Common.Classes.ACTData.ACTTableName
            ' Maps a table name to a record type; any name not listed counts as no-contact with
            ' the NotSet type.
            Select Case strTable
                Case "CONTACT"
                    lNoContact = False
                    lType = Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                Case "COMPANY"
                    lNoContact = False
                    lType = Gallanex.Common.Classes.ACTData.ACTTableName.Companies
                Case "GROUP"
                    lNoContact = False
                    lType = Gallanex.Common.Classes.ACTData.ACTTableName.Groups
                Case "OPPORTUNITY"
                    lNoContact = False
                    lType = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities
                Case Else
                    lNoContact = True
                    lType = Gallanex.Common.Classes.ACTData.ACTTableName.NotSet
            End Select
            ' NewRow only creates a row with the table's schema; the row is not part of the table
            ' until Rows.Add further down.
            Dim dr As DataRow = datarow.Table.DataSet.Tables(0).NewRow
            dr("Guid") = New Guid
            ' The ID is the hash of the current time text as uppercase hex. Because GetHashCode
            ' returns a 32-bit integer, the ID has at most eight hex digits.
            dr("ID") = DateTime.Now.ToString.GetHashCode.ToString("x").ToUpper
            dr("Action_Name") = "My untitled Notification"
            dr("IncomingEmail_Action") = ""
            ' The naming dialog gets the new ID and a default name, and its ActionName replaces
            ' the default only when the user confirms.
            Dim dlg As New frmNotificationName(HostApplication, HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Contacts)
            dlg.ActionID = dr("ID")
            dlg.ActionName = "My untitled Notification"
            If dlg.ShowDialog = DialogResult.OK Then
                dr("Action_Name") = dlg.ActionName
            Else
                ' Leaving here drops the new row before it is added, so the DataSet is unchanged.
                Exit Sub
            End If
            ' The current record is saved before its fields are copied, so anything Save writes
            ' into datarow is carried into the copy.
            Save(False)
            ' The copy always starts inactive with no schedule, while the trigger, query, template
            ' and send settings below come from the source row.
            dr("Active") = False
            dr("Active_Schedule") = ""
            dr("RunonStartup") = datarow("RunonStartup")
            dr("RunonShutdown") = datarow("RunonShutdown")
            dr("Action_Query") = datarow("Action_Query")
            dr("Action_Group") = datarow("Action_Group")
            dr("Action_Group") = datarow("Action_Group")
            dr("Description") = datarow("Description")
            dr("Table") = datarow("Table")
            dr("EmailHTMLBody") = datarow("EmailHTMLBody")
            dr("Options_UpdateAfter") = datarow("Options_UpdateAfter")
            dr("Options_UpdateField") = datarow("Options_UpdateField")
            dr("Options_UpdateValue") = datarow("Options_UpdateValue")
            dr("Options_UpdatewithToday") = datarow("Options_UpdatewithToday")
            dr("Options_CreateHistory") = datarow("Options_CreateHistory")
            dr("Activity_Priority") = datarow("Activity_Priority")
            dr("Action_Type") = datarow("Action_Type")
            dr("Activity_Type") = datarow("Activity_Type")
            dr("Activity_Extended") = datarow("Activity_Extended")
            dr("Activity_Regarding") = datarow("Activity_Regarding")
            dr("Activity_AnchorField") = datarow("Activity_AnchorField")
            dr("Activity_AnchorTime") = datarow("Activity_AnchorTime")
            dr("Activity_AnchorOffset") = datarow("Activity_AnchorOffset")
            dr("Activity_AnchorMinutes") = datarow("Activity_AnchorMinutes")
            dr("Activity_AnchorOffsetType") = datarow("Activity_AnchorOffsetType")
            dr("Activity_Notes") = datarow("Activity_Notes")
            dr("Activity_ScheduledFor") = datarow("Activity_ScheduledFor")
            dr("Note_Details") = datarow("Note_Details")
            dr("History_ActivityName") = datarow("History_ActivityName")
            dr("History_Results") = datarow("History_Results")
            dr("History_Reguaring") = datarow("History_Reguaring")
            dr("History_Details") = datarow("History_Details")
            dr("Opportunity_Name") = datarow("Opportunity_Name")
            dr("Opportunity_Stage") = datarow("Opportunity_Stage")
            dr("Opportunity_Process") = datarow("Opportunity_Process")
            dr("Opportunity_AddProducts") = datarow("Opportunity_AddProducts")
            dr("Opportunity_Product") = datarow("Opportunity_Product")
            dr("Opportunity_Quantity") = datarow("Opportunity_Quantity")
            dr("Opportunity_Cost") = datarow("Opportunity_Cost")
            dr("Opportunity_Price") = datarow("Opportunity_Price")
            dr("Opportunity_Discount") = datarow("Opportunity_Discount")
            dr("Document_Template") = datarow("Document_Template")
            dr("Document_Action") = datarow("Document_Action")
            dr("Document_Format") = datarow("Document_Format")
            dr("Document_EmailTemplate") = datarow("Document_EmailTemplate")
            dr("Document_EmailWho") = datarow("Document_EmailWho")
            dr("Email_Subject") = datarow("Email_Subject")
            dr("Email_Template") = datarow("Email_Template")
            dr("Email_Action") = datarow("Email_Action")
            dr("Email_Format") = datarow("Email_Format")
            dr("Email_AttachmentTemplate") = datarow("Email_AttachmentTemplate")
            dr("Email_AttachmentName") = datarow("Email_AttachmentName")
            dr("Email_EmailWho") = datarow("Email_EmailWho")
            dr("Email_AutoSendEmailFlds") = datarow("Email_AutoSendEmailFlds")
            dr("Email_AutoSendToRecordManager") = datarow("Email_AutoSendToRecordManager")
            dr("Email_AutoSendToManual") = datarow("Email_AutoSendToManual")
            dr("Email_AutoEmailTo") = datarow("Email_AutoEmailTo")
            dr("Email_AutoEmailcc") = datarow("Email_AutoEmailcc")
            dr("Email_AutoEmailbcc") = datarow("Email_AutoEmailbcc")
            dr("Email_AutoSMTPEmailClient") = datarow("Email_AutoSMTPEmailClient")
            dr("Email_AutoSendCount") = datarow("Email_AutoSendCount")
            dr("Email_AutoSMTPEmailAddress") = datarow("Email_AutoSMTPEmailAddress")
            dr("Email_AutoSMTPFromAddress") = datarow("Email_AutoSMTPFromAddress")
            dr("Email_AutoSMTPClient") = datarow("Email_AutoSMTPClient")
            dr("Email_AutoSMTPPort") = datarow("Email_AutoSMTPPort")
            dr("Email_AutoSMTPUserName") = datarow("Email_AutoSMTPUserName")
            dr("Email_AutoSMTPPassword") = datarow("Email_AutoSMTPPassword")
            dr("Email_AutoEnableSsl") = datarow("Email_AutoEnableSsl")
            dr("Script_Name") = datarow("Script_Name")
            dr("Script_Code") = datarow("Script_Code")
            ' The count columns exist only in some table layouts, so they are reset only when
            ' TotalCount is present.
            If Not dr.Table.Columns("TotalCount") Is Nothing Then
                dr("TotalCount") = 0
                dr("SentCount") = 0
                dr("GroupName") = ""
            End If

            ' Once the row is added, the copy becomes part of the DataSet that the Preferences
            ' save call writes out below.
            datarow.Table.DataSet.Tables(0).Rows.Add(dr)
            ' The DataSet is saved by the routine for the editor's automation type. Any other type
            ' adds the row in memory without saving it.
            Select Case AutomationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailCampaign
                    Preferences.SaveCampaignDataSet(datarow.Table.DataSet, strTable)
                Case Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailNotification
                    Preferences.SaveNotificationDataSet(datarow.Table.DataSet, strTable)
                Case Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailAutomation
                    Preferences.SaveAutomationDataSet(datarow.Table.DataSet, strTable)
            End Select
            ' After the reload and UI refresh, the form closes with OK so the caller can react to
            ' the new record.
            LoadHTMLFile()
            RefreshUI()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnCampaignNew_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Action_Group may hold a SQL SELECT, a group GUID or something else, and the group controls
    ''' are set up for each case before the lists are filled again.
    ''' </summary>
    Private Sub chkShowCounts_CheckedChanged(sender As Object, e As EventArgs)

        ' When the group is a SELECT statement, the controls are left as they are.
        If datarow("Action_Group").ToString.StartsWith("SELECT") Then

        ElseIf Gallanex.Common.Data.SQL.IsGUID(datarow("Action_Group").ToString) Then
            ' A GUID group is shown as a tree, which is cleared so that PopulateLists builds it
            ' from scratch.
            treeGroup.Visible = True
            treeGroup.Nodes.Clear()
            PopulateLists()
        Else
            ' Otherwise the tree is hidden and the query grid is emptied before it is filled
            ' again.
            treeGroup.Visible = False
            GridEX_Queries.ClearItems()
            PopulateLists()
        End If

    End Sub
    Private Sub edtCSSBackColor_EditValueChanged(sender As Object, e As EventArgs)
        Dim lC = ""

    End Sub
    ''' <summary>
    ''' The subject is stored in the row on Validated, so the row gets the value only after focus
    ''' leaves the text box and validation passes.
    ''' </summary>
    Private Sub txtEmailSubject_Validated(sender As Object, e As EventArgs)
        datarow("Email_Subject") = txtEmailSubject.Text
    End Sub
    ''' <summary>
    ''' Opens a fixed guidance page on bulk email sending in the default browser through the shell.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim targetURL = "https://social.technet.microsoft.com/wiki/contents/articles/761.forefront-online-protection-for-exchange-bulk-e-mailing-best-practices-for-senders.aspx"
        System.Diagnostics.Process.Start(targetURL)

    End Sub
    ''' <summary>
    ''' Grid selection, tree selection and send-count changes all recompute the total through
    ''' UpdateTotalCount.
    ''' </summary>
    Private Sub GridEX_Queries_SelectionChanged(sender As Object, e As EventArgs)
        UpdateTotalCount()
    End Sub

    Private Sub treeGroup_AfterSelect(sender As Object, e As TreeViewEventArgs)
        UpdateTotalCount()
    End Sub
    Private Sub numAutoSendCount_ValueChanged(sender As Object, e As EventArgs)
        UpdateTotalCount()
    End Sub
    Private Sub bbDelete_ItemClick(sender As Object, e As ItemClickEventArgs)
        MessageBox.Show("Delete not implemented at this time.")
        Exit Sub

    End Sub
#End Region
    ''' <summary>
    ''' Shows only the condition part of Action_Select: the text after the first "WHERE " (found
    ''' without regard to case), with each " AND " on its own line, cut off at "GROUP BY ". For
    ''' example, "SELECT x FROM t WHERE a=1 AND b=2 GROUP BY x" shows "a=1", then "AND", then "b=2".
    ''' </summary>
    Private Sub btnContacCondition_Click(sender As Object, e As EventArgs)
        Try
            ' If "WHERE " is not found, IndexOf gives -1 and the substring starts at index 5. A
            ' string shorter than that throws, and the catch then shows the full statement.
            Dim strselect As String = datarow("Action_Select").ToString.Substring(datarow("Action_Select").ToString.ToUpper.IndexOf("WHERE ") + 6)
            strselect = strselect.Replace(" AND ", vbCr & " AND " & vbCr)
            ' This search matches case, so a lowercase "group by" stays in the text shown.
            If Not strselect.IndexOf("GROUP BY ") = -1 Then
                strselect = strselect.Substring(0, strselect.IndexOf("GROUP BY "))
            End If
            MessageBox.Show(strselect, "Impact", MessageBoxButtons.OK)
        Catch ex As Exception
            ' Any failure in the parsing above falls back to showing the whole statement.
            MessageBox.Show(datarow("Action_Select").ToString, "Impact", MessageBoxButtons.OK)
        End Try



    End Sub
    ''' <summary>
    ''' Test and preview both call Run(True), which always goes to the immediate path. Only
    ''' Run(False) can start an existing scheduled task.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs)
        PreviewEmails()
    End Sub
    Private Sub bbRunOutlookTest_ItemClick(sender As Object, e As ItemClickEventArgs)
        Run(True)
    End Sub

    Private Sub bbRunOutlookRun_ItemClick(sender As Object, e As ItemClickEventArgs)
        Run(False)
    End Sub
    Private Sub bbRunOutlookPreview_ItemClick(sender As Object, e As ItemClickEventArgs)
        Run(True)
    End Sub
    ''' <summary>
    ''' Runs the current action. A real run with a registered scheduled task starts that task in the
    ''' background; a preview, or a record with no task, runs now in this process after a
    ''' confirmation.
    ''' </summary>
    Private Sub Run(preview As Boolean)
        Try

            ' The record must save successfully first, so both the task and the direct run work
            ' from stored data.
            If Not Save(False) Then Exit Sub
            ' The task is found by a name built from the database name, action name and ID, so
            ' renaming the action means the task with the old name is no longer found.
            Dim strTaskName As String = "ACT Notification " + HostFramework.CurrentDatabase + " " + datarow("Action_Name") + " " + datarow("ID")
            ' The true argument asks the task service to search every task folder, not only the
            ' root.
            Dim ltask As Microsoft.Win32.TaskScheduler.Task = TaskService.FindTask(strTaskName, True)
            ' Not binds tighter than And here, so this reads as: not a preview, and a task was
            ' found.
            If Not preview And Not ltask Is Nothing Then
                If MessageBox.Show("Run '" + datarow("Action_Name") + "'?" + vbCr + vbCr + "NOTE - It runs in the background and can take a few minutes to update inside Act.", "Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ltask.Run()

                End If

            Else
                'Run NOW
                Dim strAsk = ""
                Dim strResult = ""
                ' For automation records the confirmation text depends on the selected action
                ' type, and the run goes through Automation.OnSchedule whatever that type is.
                If AutomationType = Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailAutomation Then
                    Select Case cboActionType.SelectedItem.Value
                        Case "ACTIVITY"
                            strAsk = "Create All Activities?" & vbCr & vbCr & vbCr &
                                "This action will create multiple activities."
                            strResult = "Completed."
                        Case "NOTE"
                        Case "HISTORY"
                        Case "OPPORTUNITY"
                            strAsk = "Create All Opportunities?" & vbCr & vbCr & vbCr &
                                "This action will create multiple opportunities."
                            strResult = "Completed."
                        Case "DOCUMENT"
                        Case "EMAIL"
                            ' For email actions the prompt states Email_AutoSendCount as the
                            ' number of messages that will be opened for review or sent.
                            If preview Then
                                strAsk = "Preview '" + datarow("Action_Name") + "?" + vbCr + vbCr + vbCr +
                                    "This action will create and open " + datarow("Email_AutoSendCount").ToString + " email for you to review before sending."
                                strResult = "Preview complete."
                            Else
                                strAsk = "Send '" + datarow("Action_Name") + "' now?" + vbCr + vbCr + vbCr +
                                    "This action will send " + datarow("Email_AutoSendCount").ToString + " emails."
                                strResult = "Send complete."
                            End If

                        Case "SCRIPT"
                            strAsk = "Run Script Now?" & vbCr & vbCr & vbCr &
                                "This action will run the current script."
                            strResult = "Completed."
                        Case "NOACTION"
                            strAsk = "Run Now?" & vbCr & vbCr & vbCr &
                                "This action will run the current record."
                            strResult = "Completed."

                    End Select
                    ' The action runs only if the user answers Yes; otherwise nothing happens.
                    If MessageBox.Show(strAsk, "Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Automation.OnSchedule(HostFramework, datarow("ID"), False)

                        MessageBox.Show("Automation completed.", "Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    ' Campaigns and notifications use the same preview or send wording and then
                    ' dispatch on AutomationType.
                    If preview Then
                        strAsk = "Preview '" + datarow("Action_Name") + "?" + vbCr + vbCr + vbCr +
                            "This action will create and open " + datarow("Email_AutoSendCount").ToString + " email for you to review before sending."
                        strResult = "Preview complete."
                    Else
                        strAsk = "Send '" + datarow("Action_Name") + "' now?" + vbCr + vbCr + vbCr +
                            "This action will send " + datarow("Email_AutoSendCount").ToString + " emails."
                        strResult = "Send complete."
                    End If
                    ' On Yes the matching OnSchedule runs with the record's ID; an unsupported
                    ' type only shows a message.
                    If MessageBox.Show(strAsk, "Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                        Select Case AutomationType
                            Case Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailCampaign
                                Campaign.OnSchedule(HostFramework, datarow("ID"), False)
                            Case Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailNotification
                                Notification.OnSchedule(HostFramework, datarow("ID"), False)
                            Case Gallanex.Common.Utilities.GallanexEnumorators.AutomationType.EmailAutomation
                                Campaign.OnSchedule(HostFramework, datarow("ID"), False)

                            Case Else
                                MessageBox.Show(AutomationType.ToString & " not supported.", "Impact")
                        End Select

                        ' DefaultDesktopOnly puts the result box on the default desktop instead of
                        ' owning it with this form.
                        MessageBox.Show(strResult, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

                    End If
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnAutoRunNow_Click")
        End Try

    End Sub


    Private Sub btnInsertLink_Click(sender As Object, e As EventArgs)
        InsertPageLink(True)
    End Sub

    ''' <summary>
    ''' Edits the link at the cursor or inserts a new one. The href is taken apart into destination,
    ''' tracking flags and custom pairs, shown in the page-link dialog, and rebuilt as destination,
    ''' "?" and the joined pairs.
    ''' </summary>
    Private Sub InsertPageLink(lWP As Boolean)
        Try
            ' A result of Nothing means the cursor is not inside a link, and that chooses insert
            ' over replace further down.
            Dim elemLink = FindLinkElement(htmlEditControl1.CurrentWindowsFormsElement)
            ' The dialog is given the WordPress.URL preference value as its site address.
            Dim dialog As New frmPageLink(HostApplication, HostFramework, Gallanex.Common.Classes.ACTData.ACTTableName.Contacts, Preferences.GetValue("WordPress.URL"))
            If Not elemLink Is Nothing Then
                Dim strLink As String = ParseAttribute(elemLink.OuterHtml, "href")
                dialog.innerLink = elemLink.InnerText
                ' The destination is everything in the href before the first "?"; an href with no
                ' "?" is used whole.
                If Not strLink.IndexOf("?") = -1 Then
                    dialog.desination = strLink.Substring(0, strLink.IndexOf("?"))
                Else
                    dialog.desination = strLink
                End If
                If dialog.desination.Contains("?") Then
                    dialog.desination = dialog.desination.Substring(0, dialog.desination.IndexOf("?"))
                End If
                ' The tracking check boxes are set by plain substring tests on the link's outer
                ' HTML, so the flags come back exactly as this method writes them.
                dialog.TrackPageHit = elemLink.OuterHtml.Contains("track=1")
                dialog.TrackCampaign = elemLink.OuterHtml.Contains("cam=<<CampaignID>>")
                dialog.TrackContactID = elemLink.OuterHtml.Contains("cid=<<CID>>")

                ' Strips the destination, every "?", the known tracking pairs and "target=" so
                ' only the custom pairs remain. Any remaining "&amp;" separators are removed with
                ' no delimiter left, so "a=1&amp;b=2" comes back as "a=1b=2".
                Dim strAllParms = strLink.Replace(dialog.desination, "").Replace("?", "").Replace("&amp;track=1", "").Replace("&amp;track=0", "").Replace("&amp;cam=<<CampaignID>>", "").Replace("&amp;cid=<<CID>>", "").Replace("target=", "")
                dialog.Parm1val = strAllParms.Replace("&amp;", "")

            Else
                ' A new link starts with page-hit and campaign tracking on and contact-ID tracking
                ' off.
                dialog.TrackPageHit = True
                dialog.TrackCampaign = True

            End If
            ' The editor changes only if the dialog is confirmed.
            If dialog.ShowDialog = DialogResult.OK Then
                Dim strprotocal = dialog.protocal
                Dim strdesination = dialog.desination
                Dim strnewhtml = ""
                If strdesination.ToUpper.StartsWith(strprotocal.ToUpper) Then
                    strnewhtml = "<a href=" & Chr(34) & strdesination & Chr(34)
                    strprotocal = ""
                Else
                    strdesination = strprotocal & strdesination
                    strnewhtml = "<a href=" & Chr(34) & strdesination & Chr(34)
                End If
                Dim strParms = ""
                If dialog.TrackPageHit Then
                    ' The track pair is always first, so the query starts "?&amp;". For example,
                    ' tracking on, campaign on and Parm1val "src=mail" give
                    ' "?&amp;track=1&amp;cam=<<CampaignID>>&amp;src=mail".
                    strParms = "&amp;track=1"
                Else
                    strParms = "&amp;track=0"
                End If
                If dialog.TrackCampaign Then
                    strParms = strParms & "&amp;cam=<<CampaignID>>"
                End If
                If dialog.TrackContactID Then
                    strParms = strParms & "&amp;cid=<<CID>>"
                End If
                If Not dialog.Parm1val = "" Then
                    strParms = strParms & "&amp;" & dialog.Parm1val
                End If
                ' This builds the final href: destination, then "?", then the pairs. The track
                ' pair is always present because both branches above set it.
                strnewhtml = "<a href=" & Chr(34) & strdesination & "?" & strParms & Chr(34)
                If strdesination.ToUpper.StartsWith(strprotocal.ToUpper) Then
                    strnewhtml = "<a href=" & Chr(34) & strdesination & "?" & strParms & Chr(34)
                End If
                ' The anchor ends with the dialog's target and link text, and that text is the
                ' visible text inside the tag.
                strnewhtml = strnewhtml & " target=" & Chr(34) & dialog.target & Chr(34) & ">" & dialog.innerLink & "</a>"


                ' With no existing link the new anchor goes in at the cursor as HTML, and focus
                ' returns to the current element.
                If elemLink Is Nothing Then
                    htmlEditControl1.InsertAtCursor(strnewhtml, ed_InsertType.Insert_HTML)
                    htmlEditControl1.SetFocus(ELEM_ADJ.elemCurrent)
                Else
                    Dim strInner = elemLink.InnerHtml
                    Dim strInnerText = elemLink.InnerText
                    ' An existing link is replaced by setting its outer HTML. Its inner HTML is
                    ' then rebuilt from the saved copy with the old text swapped for the new text,
                    ' which keeps any other markup inside the link.
                    elemLink.SetAttribute("OuterHtml", strnewhtml)
                    elemLink.SetAttribute("InnerHTML", strInner.Replace(strInnerText, dialog.innerLink.ToString))
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnCellProperties_Click")
        End Try
    End Sub


End Class
