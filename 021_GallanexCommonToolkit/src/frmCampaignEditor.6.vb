' Handles the campaign editor form's user actions: merge fields are added to the HTML body and
' subject line, recipients, name and attachment are edited in modal dialogs, code view is toggled,
' the recipient source is chosen, and body templates are managed on disk. Each dialog helper loads
' its current values from the shared datarow, writes them back only when the dialog returns OK,
' and then calls RefreshUI so the form matches the row. Scheduling goes through the Windows Task
' Scheduler, using the task named by CurrentTaskName. If that task cannot be opened, credentials
' are checked and a daily task is registered before the scheduler program is launched. Closing
' without an OK result runs Save(True), and the close is cancelled when Save returns False.
Imports System.IO.File
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Events
Imports Act.Framework.Lookups
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.LookupData


Imports Zoople
Imports Gallanex.Common.Classes.Base
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Database
Imports Gallanex.Common.Classes.OutlookAddin
Imports Gallanex.Common.Data
Imports Act.Framework.Opportunities
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.FileIO.FileSystem
Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Picker for the body background colour. bbShowCodes_ItemClick reads its colour when leaving
    ''' code view and turns it into the editor's body CSS.
    ''' </summary>
    Private WithEvents edtCSSBackColor As DevExpress.XtraEditors.ColorPickEdit

    ''' <summary>
    ''' Inserts the field selected in lstContactFields at the editor cursor as an anchor tag. The
    ''' data-merge attribute carries the field name, and the link text shows the same name.
    ''' </summary>
    Private Sub InsertField()
        Try

            ' For example, a selection of Company produces <a data-merge="Company"
            ' href="#">Company</a>. Chr(34) supplies the double quotes around the attribute
            ' values.
            Dim mergeFieldHTML As String = "<a data-merge=" & Chr(34) & _
                                            lstContactFields.SelectedItem & _
                                            Chr(34) & " href=" & Chr(34) & _
                                            "#" & Chr(34) & ">" & _
                                            lstContactFields.SelectedItem & _
                                            "</a>"
            htmlEditControl1.InsertAtCursor(mergeFieldHTML)
            ' Focus is returned to the editor after the insert so the user can keep typing.
            htmlEditControl1.SetFocus(HTMLEditControl.ELEM_ADJ.adjBeforeEnd)
        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a contact field and appends it to the subject as a
    ''' &lt;&lt;FieldName&gt;&gt; token. The token is written to the text box and to datarow.
    ''' </summary>
    Private Sub InsertFieldSubjectLine()
        Try

            Dim selField As New wzdSelectField(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.ACTContact)

            Dim r As DialogResult = selField.ShowDialog(Me.HostApplication)
            If r = Windows.Forms.DialogResult.OK Then
                ' A space is added only when text is already there. An empty subject with field
                ' Name becomes "<<Name>>", and "Hello" becomes "Hello <<Name>>".
                Me.txtEmailSubject.Text &= IIf(Me.txtEmailSubject.Text = String.Empty, "", " ") & "<<" & selField.GetFieldName & ">>"
                ' The value is copied into the row straight away so that it travels with the rest
                ' of the row's data.
                datarow.Item("Email_Subject") = Me.txtEmailSubject.Text
            End If
        Catch ex As Exception
            MessageBox.Show("btnInsertOpp_Click btnInsertSubject_Click:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same anchor format as InsertField, but for lstTableFields, and the visible link text goes
    ''' through Strings.ProperCase while data-merge keeps the raw field name.
    ''' </summary>
    Private Sub InsertTableField()


        Try

            Dim mergeFieldHTML As String = "<a data-merge=" & Chr(34) & _
                                           lstTableFields.SelectedItem & _
                                           Chr(34) & " href=" & Chr(34) & _
                                           "#" & Chr(34) & ">" & _
                                           Strings.ProperCase(lstTableFields.SelectedItem) & _
                                           "</a>"
            htmlEditControl1.InsertAtCursor(mergeFieldHTML)
            htmlEditControl1.SetFocus(HTMLEditControl.ELEM_ADJ.adjBeforeEnd)
        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    ''' <summary>
    ''' Closing with DialogResult OK happens after a successful save, so no second save is done. Any
    ''' other close runs Save(True) and stays open when that returns False.
    ''' </summary>
    Private Sub frmHTMLEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            e.Cancel = False
        Else
            If Save(True) Then
            Else
                e.Cancel = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Toggles only the editor view. Unlike bbShowCodes_ItemClick, it leaves the caption, the CSS
    ''' panel and the body CSS unchanged.
    ''' </summary>
    Private Sub ShowCodeToolStripMenuItem_Click(sender As Object, e As EventArgs)

        htmlEditControl1.InCodeView = Not htmlEditControl1.InCodeView

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs)

        htmlEditControl1.InCodeView = Not htmlEditControl1.InCodeView

    End Sub


    Private Sub btnTo_Click(sender As Object, e As EventArgs)
        Me.SelectEmailFields()
    End Sub

    Private Sub txtToCombined_Click(sender As Object, e As EventArgs)
        Me.SelectEmailFields()
    End Sub

    ''' <summary>
    ''' Edits the To settings. The dialog is seeded from Email_AutoSendEmailFlds and
    ''' Email_AutoEmailTo, both are written back only on OK, and RefreshUI runs whatever the result.
    ''' </summary>
    Private Sub SelectEmailFields()
        Try

            Dim selField As New frmCampaignTo(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.ACTContact)
            selField.SendEmailFlds = datarow.Item("Email_AutoSendEmailFlds")
            selField.EmailTo = datarow.Item("Email_AutoEmailTo")

            Dim r As DialogResult = selField.ShowDialog()
            If r = Windows.Forms.DialogResult.OK Then
                datarow.Item("Email_AutoSendEmailFlds") = selField.SendEmailFlds
                datarow.Item("Email_AutoEmailTo") = selField.EmailTo
            End If
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "SelectEmailFields")
        End Try
    End Sub

    Private Sub btncc_Click(sender As Object, e As EventArgs)
        Me.SelectEmailccFields()
    End Sub

    Private Sub txtCcCombined_Click(sender As Object, e As EventArgs)
        Me.SelectEmailccFields()
    End Sub

    ''' <summary>
    ''' Edits the action name. The row ID is passed to the dialog as ActionNumber, but only
    ''' Action_Name is written back.
    ''' </summary>
    Private Sub SelectCampaignName()
        Try

            Dim selField As New frmCampaignName(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.ACTContact)
            selField.ActionNumber = datarow.Item("ID")
            selField.ActionName = datarow.Item("Action_Name")

            Dim r As DialogResult = selField.ShowDialog()
            If r = Windows.Forms.DialogResult.OK Then

                datarow.Item("Action_Name") = selField.ActionName

            End If
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "SelectCampaignName")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the attachment. Email_AttachmentName and Email_AttachmentTemplate move together: both
    ''' are loaded into the dialog and both are saved on OK.
    ''' </summary>
    Private Sub SelectAttachFile()
        Try

            Dim selField As New frmCampaignAttachFile(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.ACTContact)
            selField.EmailAttachmentName = datarow.Item("Email_AttachmentName")
            selField.TemplatesEmailAttachment = datarow.Item("Email_AttachmentTemplate")

            Dim r As DialogResult = selField.ShowDialog()
            If r = Windows.Forms.DialogResult.OK Then
                datarow.Item("Email_AttachmentName") = selField.EmailAttachmentName
                datarow.Item("Email_AttachmentTemplate") = selField.TemplatesEmailAttachment

            End If
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "SelectAttachFile")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the cc and bcc settings. This dialog also receives and returns Email_AutoEmailTo, so a
    ''' change made here overwrites the value set through SelectEmailFields.
    ''' </summary>
    Private Sub SelectEmailccFields()
        Try

            Dim selField As New frmCampaignCc(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.ACTContact)

            selField.SendToRecordManager = datarow.Item("Email_AutoSendToRecordManager")
            selField.SendToManual = datarow.Item("Email_AutoSendToManual")

            selField.EmailTo = datarow.Item("Email_AutoEmailTo")
            selField.Emailcc = datarow.Item("Email_AutoEmailcc")
            selField.Emailbcc = datarow.Item("Email_AutoEmailbcc")

            Dim r As DialogResult = selField.ShowDialog()
            If r = Windows.Forms.DialogResult.OK Then

                datarow.Item("Email_AutoSendToRecordManager") = selField.SendToRecordManager
                datarow.Item("Email_AutoSendToManual") = selField.SendToManual

                datarow.Item("Email_AutoEmailTo") = selField.EmailTo
                datarow.Item("Email_AutoEmailcc") = selField.Emailcc
                datarow.Item("Email_AutoEmailbcc") = selField.Emailbcc

            End If
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "SelectEmailccFields")
        End Try
    End Sub


    ''' <summary>
    ''' Opens a fixed guidance web page with the system's default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("https://www.ftc.gov/business-guidance/resources/can-spam-act-compliance-guide-business")
    End Sub

    Private Sub uiBtnSchedule_Click(sender As Object, e As EventArgs)
        OpenTaskScheduleEditor()
    End Sub

    ''' <summary>
    ''' Returns True once the scheduler program has been launched for CurrentTaskName. Returns False
    ''' when the login dialog is cancelled or the setup in the catch branch throws.
    ''' </summary>
    Private Function OpenTaskScheduleEditor() As Boolean
        Dim Task As Microsoft.Win32.TaskScheduler.Task

        Try
            ' If looking up the task by name throws, control passes to the catch branch, which
            ' creates the task. ShellandWait handles its own errors, so a failed launch does not
            ' reach that branch.
            Task = TaskService.RootFolder.Tasks(CurrentTaskName)

            ' Blocks until the scheduler program exits. The program receives the task name as its
            ' only argument.
            ShellandWait(Application.StartupPath & "\Plugins\Gallanex.UI.MathScheduler.exe", CurrentTaskName)

            Return True

        Catch ex As Exception

            ' The login form collects credentials, which are stored with the new task so it can
            ' later run against this database.
            Dim sc As New Gallanex.Common.Classes.frmLoginSimple
            If sc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    Dim fw As New ActFramework
                    ' Logging on and straight off again with a separate framework instance checks
                    ' the credentials against the current database file before anything is stored.
                    fw.LogOn(Me.HostApplication.PADFileToOpen, sc.UsernameTextBox.Text, sc.PasswordTextBox.Text)
                    fw.LogOff()
                    ' user and pw are form-level fields holding the encrypted values. bbStop_Click
                    ' clears them again.
                    user = Security.Encrypt(sc.UsernameTextBox.Text)
                    pw = Security.Encrypt(sc.PasswordTextBox.Text)

                    Dim td As Microsoft.Win32.TaskScheduler.TaskDefinition = TaskService.NewTask
                    td.RegistrationInfo.Description = "Run on " & Me.HostFramework.CurrentDatabase
                    Dim tr As New Microsoft.Win32.TaskScheduler.DailyTrigger
                    tr.DaysInterval = CShort(1)
                    ' The start is today's date plus two hours. With DaysInterval 1, the task
                    ' therefore fires at 02:00 every day.
                    tr.StartBoundary = Now.Date.AddHours(2D)
                    tr.Enabled = True
                    td.Triggers.Add(tr)

                    Dim ea As New Microsoft.Win32.TaskScheduler.ExecAction
                    ea.Path = Application.StartupPath & "\Plugins\Gallanex.UI.MathScheduler.exe"
                    Dim auto As String = "Campaign=True"
                    ' The first argument selects the run mode. Any other AutomationType throws,
                    ' and that exception lands in the same handler as a failed logon.
                    Select Case AutomationType
                        Case GallanexEnumorators.AutomationType.Campaign
                            auto = "Campaign=True"
                        Case GallanexEnumorators.AutomationType.Notification
                            auto = "Notification=True"
                        Case GallanexEnumorators.AutomationType.Schedule
                            auto = "Automation=True"

                        Case Else
                            Throw New Exception("Unsupported AutomationType " & AutomationType.ToString)
                    End Select
                    Dim les As String = Me.HostApplication.PADFileToOpen
                    Dim use As String = user
                    Dim pss As String = pw

                    Dim uiId As String = datarow.Item("ID")

                    ' Five double-quoted arguments in this order: mode flag, database file path,
                    ' encrypted user, encrypted password, row ID. For example: "Campaign=True"
                    ' "<db path>" "<user>" "<pw>" "<ID>".
                    ea.Arguments = """" & auto & """ """ & les & """ """ & use & """ """ & pss & """ """ & uiId & """"

                    ea.WorkingDirectory = Application.StartupPath & "\Plugins\"
                    td.Actions.Add(ea)
                    ' Registering under CurrentTaskName is what allows the lookup at the top of
                    ' this function to succeed next time.
                    Task = TaskService.RootFolder.RegisterTaskDefinition(CurrentTaskName, td)

                    ShellandWait(Application.StartupPath & "\Plugins\Gallanex.UI.MathScheduler.exe", CurrentTaskName)

                    Return True
                Catch ex1 As Exception
                    ' Every exception in this block is reported with the same message about the
                    ' user name and password, including failures in task registration and the
                    ' automation type check.
                    LogError.Write(ex1, "OpenTaskScheduleEditor")
                    MessageBox.Show("User name and/or password was not correct.", "ACT!", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Try


            End If

        End Try
        ' Reached when the login dialog is not confirmed or the setup branch failed.
        Return False


    End Function

    ''' <summary>
    ''' Starts a program and blocks the calling thread until it exits. The form does not respond
    ''' while the program is running.
    ''' </summary>
    Sub ShellandWait(ByVal ProcessPath As String, ByVal ArgumentString As String)
        ' Run a external program and wait for it to finish

        Dim myStartInfo As ProcessStartInfo

        myStartInfo = New ProcessStartInfo
        myStartInfo.CreateNoWindow = False
        myStartInfo.UseShellExecute = False
        myStartInfo.FileName = ProcessPath
        myStartInfo.WindowStyle = ProcessWindowStyle.Hidden

        ' The whole argument is wrapped in double quotes so that a task name with spaces arrives
        ' as a single argument.
        myStartInfo.Arguments = """" & ArgumentString & """"
        Try
            Using myProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(myStartInfo)
                ' Disposing the process object at the end of the Using block releases its handle
                ' after the program exits.
                myProcess.WaitForExit()
            End Using
        Catch
            System.Windows.Forms.MessageBox.Show("Could not start process " & ProcessPath, "Error")
        End Try

    End Sub

    Private Sub bbChangeName_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.SelectCampaignName()
    End Sub


    ''' <summary>
    ''' Each formatting button calls the matching command on oEdit for the current selection.
    ''' </summary>
    Private Sub bbAlignLeft_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        oEdit.Justify_Left()
    End Sub

    Private Sub bbAlignCenter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.Justify_Center()
    End Sub

    Private Sub bbAlignRight_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.Justify_Right()
    End Sub

    Private Sub bbAlignJustify_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.Justify_Full()
    End Sub

    Private Sub bbFontBold_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.bold_document()
    End Sub

    Private Sub bbFontItalic_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.Italic_document()
    End Sub

    Private Sub bbFontUnderline_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.Underline_document()
    End Sub

    Private Sub bbSpel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        oEdit.SpellCheckDocument(True)
    End Sub

    Private Sub bbInsertImage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.ImageEmbed()

    End Sub

    ''' <summary>
    ''' Switching into code view shows the CSS panel. Switching back hides it and rebuilds the
    ''' editor's CSSText from the chosen background colour, replacing any earlier CSSText.
    ''' </summary>
    Private Sub bbShowCodes_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        htmlEditControl1.InCodeView = Not htmlEditControl1.InCodeView

        If htmlEditControl1.InCodeView Then

            bbShowCodes.Caption = "Hide Code"
            pnlCSS.Visible = True
        Else
            bbShowCodes.Caption = "Show Code"
            pnlCSS.Visible = False

            ' Each channel is written as two upper-case hex digits. R=255, G=128, B=0 gives
            ' #FF8000, so the CSS becomes "body {background-color: #FF8000;} ".
            Dim colorHexString As String = _
                String.Format("#{0:X2}{1:X2}{2:X2}", _
                              edtCSSBackColor.Color.R, edtCSSBackColor.Color.G, edtCSSBackColor.Color.B)

            htmlEditControl1.CSSText = "body {background-color: " & colorHexString & ";} "
        End If
    End Sub


#Region ": LOOKUP :"
#Region ": FIELDS :"
    ''' <summary>
    ''' Shows the input that matches the chosen recipient source: the contact grid and condition
    ''' button, the group tree, or the query grid. Only the two query types reload fields and
    ''' queries.
    ''' </summary>
    Private Sub cboCampaignType_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Me.cboType.SelectedValue = LookupTypes.ImpactList Then
            Me.GridEX_Contacts.Visible = True
            Me.btnContacCondition.Visible = True
            Me.GridEX_Queries.Visible = False
            Me.treeGroup.Visible = False

        ElseIf Me.cboType.SelectedValue = LookupTypes.Group Then
            Me.GridEX_Contacts.Visible = False
            Me.btnContacCondition.Visible = False
            Me.GridEX_Queries.Visible = False
            Me.treeGroup.Visible = True

        ElseIf Me.cboType.SelectedValue = LookupTypes.ContactQuery Then
            Me.GridEX_Contacts.Visible = False
            Me.btnContacCondition.Visible = False
            Me.GridEX_Queries.Visible = True
            Me.treeGroup.Visible = False

            ' The field list depends on whether the type is contact or opportunity, so it is
            ' rebuilt each time a query type is chosen.
            PopulateFields()
            PopulateQueryList()

        ElseIf Me.cboType.SelectedValue = LookupTypes.OpportunityQuery Then
            Me.GridEX_Contacts.Visible = False
            Me.btnContacCondition.Visible = False
            Me.GridEX_Queries.Visible = True
            Me.treeGroup.Visible = False
            PopulateFields()
            PopulateQueryList()
        End If
        ' The total is recalculated for every selection, including values that match none of the
        ' branches.
        UpdateTotalCount()
    End Sub

    ''' <summary>
    ''' Fills cboFields with the writable field descriptors of contacts or opportunities, based on
    ''' cboType. Any other type leaves the list empty.
    ''' </summary>
    Private Sub PopulateFields()
        ' The data source is cleared first because WinForms does not allow Items to be changed
        ' while a ComboBox is bound.
        cboFields.DataSource = Nothing
        cboFields.Items.Clear()
        If cboType.SelectedValue = LookupTypes.ContactQuery Then
            Dim contactFieldDescriptors As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Contacts.GetFieldDescriptors()
            For Each FD As Act.Framework.Contacts.ContactFieldDescriptor In contactFieldDescriptors
                ' Read-only fields are skipped because they cannot be used as update targets.
                If Not FD.IsReadOnly Then cboFields.Items.Add(FD)
            Next
        ElseIf cboType.SelectedValue = LookupTypes.OpportunityQuery Then
            Dim oppFieldDescriptors As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Opportunities.GetFieldDescriptors()
            For Each FD As Act.Framework.Opportunities.OpportunityFieldDescriptor In oppFieldDescriptors
                If Not FD.IsReadOnly Then cboFields.Items.Add(FD)
            Next
        End If

        cboFields.DisplayMember = "DisplayName"
        cboFields.ValueMember = "Value"
        ' Items show DisplayName, and sorting is turned on after filling so the list appears in
        ' alphabetical order.
        cboFields.Sorted = True
    End Sub

#End Region

#Region ": QUERY :"


    Private Sub btnQueryNewContact_Click(sender As Object, e As EventArgs)
        ' DONT DO
    End Sub

    Private Sub btnQueryEditContact_Click(sender As Object, e As EventArgs)

        EditQuery()

    End Sub

    ''' <summary>
    ''' Opens the selected saved query in the host's advanced query window, then reloads the query
    ''' list.
    ''' </summary>
    Private Sub EditQuery()
        Try
            ' A Row of -1 means nothing is selected, which gets the informational message instead.
            If Me.GridEX_Queries.Row > -1 Then
                ' The third cell of the selected row holds the path of the saved query file.
                Dim SQL As System.IO.FileStream = _
                    New System.IO.FileStream(Me.GridEX_Queries.GetRow.Cells.Item(2).Text, System.IO.FileMode.Open)
                Dim Lookups As Act.Framework.Lookups.Criteria()
                Try
                    Lookups = Me.HostFramework.Lookups.LoadLookupCriteria(SQL)
                Finally
                    ' The file is closed in Finally so it is released even when the criteria fail
                    ' to load.
                    SQL.Close()
                End Try
                Me.HostApplication.UILookupManager.ShowAdvancedQuery(Lookups)
            Else
                MessageBox.Show("Please select an item from the list.", "Impact", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The list is cleared and refilled in every case, including when no row was selected.
            Me.GridEX_Queries.ClearItems()
            Me.PopulateQueryList()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnQueryEdit_Click")
        End Try

    End Sub


    Private Sub btnQueryDeleteContact_Click(sender As Object, e As EventArgs)

    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Setting DialogResult to OK closes a modally shown form, and FormClosing then skips its own
    ''' save. None keeps the form open after a failed save.
    ''' </summary>
    Private Sub bbSaveAndClose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If Save(False) Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.None
        End If

    End Sub

    Private Sub bbAttach_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.SelectAttachFile()
    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes the scheduled task and clears the stored credentials. The
    ''' default button is No.
    ''' </summary>
    Private Sub bbStop_Click(sender As Object, e As EventArgs)
        Try
            Dim ans As DialogResult = MessageBox.Show("Stop this Campaign?", "Campaign", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If ans = Windows.Forms.DialogResult.Yes Then

                Try
                    'Remove the scheduled task
                    Dim Task As Microsoft.Win32.TaskScheduler.Task = Me.TaskService.FindTask(CurrentTaskName, True)
                    ' FindTask with True also searches subfolders, but deletion is done by name in
                    ' the root folder.
                    If Task IsNot Nothing Then

                        Me.TaskService.RootFolder.DeleteTask(CurrentTaskName)

                    End If
                Catch
                    'TaskFolder must of been manually deleted.
                    System.Windows.Forms.MessageBox.Show("Task not found. It may have been manually deleted.", "Impact")
                End Try

                ' The credentials are cleared even when removing the task failed, so a new start
                ' asks for a login again.
                user = String.Empty
                pw = String.Empty
            Else
            End If
        Catch ex As Exception
            MessageBox.Show("bbStop_Click:" & ex.Message)
        End Try


    End Sub

    Private Sub bbStart_Click(sender As Object, e As EventArgs)
        Me.OpenTaskScheduleEditor()
    End Sub

    ''' <summary>
    ''' Toggles the field panel and saves its visibility under a preference key.
    ''' </summary>
    Private Sub bbInsertField_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.pnlFields.Visible = Not Me.pnlFields.Visible
        ' A visible panel gives the caption "Hide Fields", and the saved value is the upper-case
        ' text "TRUE" or "FALSE".
        Me.bbInsertField.Caption = IIf(Me.pnlFields.Visible, "Hide", "Show") & " Fields"
        'Store visible state
        Me.Preferences.SetValue("Automation.InsertField.Visible", Me.pnlFields.Visible.ToString.ToUpper)
    End Sub


    Private Sub bBSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If Save(False) Then
            End If
        Catch ex As Exception
            MessageBox.Show("bbStop_Click: " & ex.Message)
        End Try


    End Sub

    Private Sub btnInsertFieldSubject_Click(sender As Object, e As EventArgs) Handles btnInsertFieldSubject.Click
        InsertFieldSubjectLine()
    End Sub

    Private Sub btnInsertAttachment_Click(sender As Object, e As EventArgs) Handles btnInsertAttachment.Click
        SelectAttachFile()
    End Sub

    ''' <summary>
    ''' Opens the e-mail body template chosen in cboTemplatesEmailBody in the HTML editor, merged
    ''' against the current user's own contact record, then refreshes the template lists.
    ''' </summary>
    Private Sub btnEditBodyImg_Click(sender As Object, e As EventArgs) Handles btnEditBodyImg.Click
        Try
            ' With no template selected, nothing happens.
            If cboTemplatesEmailBody.SelectedItem Is Nothing Then Exit Sub
            Dim template As Utilities.Objects.ObjectNamed = CType(CType(cboTemplatesEmailBody.SelectedItem, Janus.Windows.EditControls.UIComboBoxItem).Value, Utilities.Objects.ObjectNamed)
            ' Templates live in the workgroup's Gallanex\Toolkit\Contact folder. The combo item's
            ' value holds the template's file name.
            Dim templatePath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Contact\" & template.Name
            ' The current user's own contact record serves as the merge source.
            Dim cContact As Act.Framework.Contacts.Contact = HostFramework.Contacts.GetMyRecord()
            ' The editor receives a preferences data set that is loaded from the DocEngine folder
            ' under the support preference path.
            Gallanex.Common.DocEngine.MergeDocuments.DocumentOpenWithHTMLEditor(HostApplication, HostFramework, templatePath, cContact, "Contact", New Gallanex.Common.DocEngine.PreferencesDataSet(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\"))
            PopulateListtemplates()
        Catch ex As Exception
            LogError.Write(ex, "btnEditBodyImg_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Copies a template file the user picks into the campaign templates folder
    ''' (Workgroup\Gallanex\Toolkit\Contact\, where PopulateListtemplates reads them) and
    ''' refreshes the template lists.
    ''' </summary>
    Private Sub uiBtnAddTemplate_Click(sender As Object, e As EventArgs) Handles uiBtnAddTemplate.Click
        Try
            Dim templateFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Contact\"
            Using dialog As New OpenFileDialog
                dialog.Title = "Select template"
                dialog.DefaultExt = Me.TemplateExtensions.ToString
                dialog.Filter = "Templates (*." & Me.TemplateExtensions.ToString & ")|*." & Me.TemplateExtensions.ToString & "|All Files|*.*"
                If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' The folder is created on first use so that the copy does not fail on a new
                ' workgroup.
                If Not IO.Directory.Exists(templateFolder) Then IO.Directory.CreateDirectory(templateFolder)
                ' Passing True to Copy overwrites a file with the same name without asking.
                IO.File.Copy(dialog.FileName, templateFolder & IO.Path.GetFileName(dialog.FileName), True)
            End Using
            PopulateListtemplates()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddTemplate_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Makes a new, empty template under the name the user enters in the campaign templates
    ''' folder and refreshes the template lists.
    ''' </summary>
    Private Sub uiBtnNew_Click(sender As Object, e As EventArgs) Handles uiBtnNew.Click
        Try
            Dim dialog As New frmDataEntryTextBox
            dialog.label1.Text = "Enter new template name"
            dialog.Text = "Template name"
            ' Nothing is created when the dialog is cancelled or the name is blank after trimming.
            If dialog.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse dialog.TextBox1.Text.Trim = "" Then Exit Sub
            Dim templateFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Contact\"
            ' The trimmed name gets the template extension. An entry of " Welcome " becomes
            ' Welcome.<extension> in the templates folder.
            Dim templateNameAndPath As String = templateFolder & dialog.TextBox1.Text.Trim & "." & Me.TemplateExtensions.ToString
            If IO.File.Exists(templateNameAndPath) Then
                If MessageBox.Show(IO.Path.GetFileName(templateNameAndPath) & " already exists. Do you want to replace it?", "Confirm Save As", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub
            End If
            If Not IO.Directory.Exists(templateFolder) Then IO.Directory.CreateDirectory(templateFolder)
            ' Writes a zero-length file, which truncates an existing file the user has agreed to
            ' replace.
            IO.File.WriteAllText(templateNameAndPath, String.Empty)
            PopulateListtemplates()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnNew_Click")
        End Try
    End Sub
End Class
