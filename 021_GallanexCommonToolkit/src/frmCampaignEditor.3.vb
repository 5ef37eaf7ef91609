' Fills the campaign editor's Actions-tab pickers and reloads the form from the shared `datarow`,
' which nearly every method here reads. PopulateListtemplates refills three template combos from
' template files in the workgroup's Toolkit\Contact folder, reselects the stored templates, then
' calls PopulatePrinters to list printers and reselect the stored one. RefreshUI writes the
' caption, recipient summaries, send count, subject and lookup type from `datarow`, then calls
' PopulateLists and PopulateUpdateValues. The change handlers keep dependent controls in step:
' process to stages, history type to results and regarding, and action type to tab page and run
' button.
#Region " Imports "

Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports System.Windows.Forms
Imports System.Linq
Imports System.Drawing

#End Region

Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form

#Region " Methods - Actions Tab Implementation "

#Region " cboTemplatesEmailBody_DropDown "

    ''' <summary>
    ''' Only the attachment combo gets the "(no template selected)" placeholder, so it sits at index
    ''' 0 there; the body and document combos start empty. A failure while clearing is logged and
    ''' loading still goes on.
    ''' </summary>
    Private Sub PopulateListtemplates()
        Try
            Me.cboTemplatesEmailBody.Items.Clear()
            Me.cboTemplatesDocument.Items.Clear()

            Me.cboTemplatesEmailAttachment.Items.Clear()
            Me.cboTemplatesEmailAttachment.Items.Add(New Utilities.Objects.ObjectNamed("(no template selected)", "(no template selected)"))
        Catch ex As Exception
            LogError.Write(ex, "frmAutomation:LoadTemplatesREPX")
        End Try

        Dim _filename As String

        Try
            Dim dir As IO.DirectoryInfo

            ' The folder is the workgroup supplemental path plus "\Gallanex\Toolkit\Contact\". If
            ' GetFiles throws, for example because the folder is missing, the error is logged and
            ' no template is selected, but printers are still filled.
            _filename = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\"
            _filename = _filename & "Contact\"

            dir = New IO.DirectoryInfo(_filename)
            ' TemplateExtensions supplies "TPL" or "DOC", so the pattern is, for example, "*.DOC".
            Dim files() As IO.FileInfo = dir.GetFiles("*." & Me.TemplateExtensions.ToString)

            For Each item As IO.FileInfo In files
                ' Files whose names begin with "~" are skipped, so "~Draft.DOC" never appears in
                ' any of the three lists.
                If Not (item.Name.StartsWith("~")) Then
                    ' One ObjectNamed instance goes into all three combos. It is built from the
                    ' file name and from the name without its extension, and the matching loops
                    ' below compare the item's Value with the stored template text.
                    Dim _i As New Utilities.Objects.ObjectNamed(Computer.JustFileName(item.Name), Computer.JustFileNameNoExt(item.Name))
                    Me.cboTemplatesEmailBody.Items.Add(_i)
                    Me.cboTemplatesDocument.Items.Add(_i)
                    Me.cboTemplatesEmailAttachment.Items.Add(_i)
                End If
            Next

            ' Each entry is a Janus UIComboBoxItem whose Value is the ObjectNamed. The first match
            ' is selected and the loop stops; with no match the freshly cleared combo keeps no
            ' selection.
            For Each _item As Janus.Windows.EditControls.UIComboBoxItem In Me.cboTemplatesEmailBody.Items
                If CType(_item.Value, Utilities.Objects.ObjectNamed).Value = datarow("Email_Template") Then
                    cboTemplatesEmailBody.SelectedItem = _item
                    Exit For
                End If
            Next

            For Each _item As Janus.Windows.EditControls.UIComboBoxItem In Me.cboTemplatesEmailAttachment.Items
                If CType(_item.Value, Utilities.Objects.ObjectNamed).Value = datarow("Email_AttachmentTemplate") Then
                    cboTemplatesEmailAttachment.SelectedItem = _item
                    Exit For
                End If
            Next

            For Each _item As Janus.Windows.EditControls.UIComboBoxItem In Me.cboTemplatesDocument.Items
                If CType(_item.Value, Utilities.Objects.ObjectNamed).Value = datarow("Document_Template") Then
                    cboTemplatesDocument.SelectedItem = _item
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "frmAutomation:LoadTemplates")
        End Try
        ' This call sits outside both Try blocks, so the printer list is filled even when template
        ' loading failed.
        Call PopulatePrinters()
    End Sub

    Private Sub PopulatePrinters()

        ' Each display line is the printer name padded to 50 characters, then " Default " or blank
        ' padding, then "(Network)" when it applies. The item value is the bare printer name,
        ' which is what gets compared with Document_Action.
        Const DEFAULT_PRINTER_PAD As String = "          "
        Const DEFAULT_PRINTER_INDICATOR As String = " Default "

        Try
            Me.cboOutputPrinterNames.Items.Clear()

            Dim _defaultPrinterName As String = Me.GetDefaultPrinterName

            Dim _i As Integer = 0
            Dim _defaultComboItemindex As Integer = 0

            For Each _printerInfo As PrinterInfo In PrinterInfo.InstalledPrinters
                Me.cboOutputPrinterNames.Items.Add( _
                    New DevExpress.XtraEditors.Controls.ImageComboBoxItem( _
                       _printerInfo.Name.PadRight(50) + IIf(_printerInfo.IsDefault, DEFAULT_PRINTER_INDICATOR, DEFAULT_PRINTER_PAD) _
                            + IIf(_printerInfo.IsNetwork, "(Network)", ""), _
                        _printerInfo.Name, _
                        0))
                ' `_i` counts items as they are added, so this records the combo index of the
                ' printer flagged as default; if no printer is flagged, index 0 is used.
                If _printerInfo.IsDefault = True Then _defaultComboItemindex = _i
                _i = _i + 1
            Next

            ' Every item is checked against the stored Document_Action with no early exit, so if
            ' several match, the last one stays selected.
            For Each _printer In Me.cboOutputPrinterNames.Items
                If _printer.value.value = datarow("Document_Action").ToString Then
                    Me.cboOutputPrinterNames.SelectedItem = _printer
                End If
            Next

            'If no previous printer selected then make the machine default the one to click
            If Me.cboOutputPrinterNames.SelectedIndex = -1 Then Me.cboOutputPrinterNames.SelectedIndex = _defaultComboItemindex
        Catch ex As Exception
            LogError.Write(ex, "frmAutomation:PopulatePrinters")
        End Try

    End Sub

    ''' <summary>
    ''' A new PrinterSettings describes the system default printer, so its PrinterName is that
    ''' printer's name; any exception returns "" instead.
    ''' </summary>
    Private Function GetDefaultPrinterName() As String
        Dim _settings As New Printing.PrinterSettings
        Try
            Return _settings.PrinterName
        Catch ex As Exception
            Return ""
        Finally
            _settings = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The user preference "General/DefaultWordProcessor" picks the extension: "ACT! Word
    ''' Processor" or "ACT" gives "TPL", and any other value, including empty, gives "DOC".
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim _templateExtension As String = String.Empty
            Dim wordProcessor = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If wordProcessor = "ACT! Word Processor" Or wordProcessor = "ACT" Then
                _templateExtension = "TPL"
            Else
                _templateExtension = "DOC"
            End If
            Return _templateExtension
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The description panel and the product combo are enabled together, and only while the box is
    ''' checked.
    ''' </summary>
    Private Sub chkAddProduct_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.pnlProductDescription.Enabled = Me.chkAddProduct.Checked
            Me.cboProducts.Enabled = Me.chkAddProduct.Checked
        Catch ex As Exception
            LogError.Write(ex, "chkAddProduct_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The selected process item's Value is enumerated as Stage objects to rebuild the stage list,
    ''' and the first stage is preselected.
    ''' </summary>
    Private Sub cboProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.cboStage.Items.Clear()

            If Not Me.cboProcess.SelectedItem Is Nothing Then
                For Each _stage As Act.Framework.Opportunities.Stage In Me.cboProcess.SelectedItem.Value
                    Me.cboStage.Items.Add(_stage)
                Next

                If Me.cboStage.SelectedIndex = -1 Then Me.cboStage.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboProcess_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Result names come from the history types of the selected item's activity type. The regarding
    ''' picklist, however, follows `datarow("History_ActivityName")` and not the current selection.
    ''' Exceptions here are discarded without being logged.
    ''' </summary>
    Private Sub cboHistoryTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.cboHistoryResults.Items.Clear()

            If Not Me.cboHistoryTypes.SelectedItem Is Nothing Then
                For Each _ht As Act.Framework.Histories.HistoryType In _
                    HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(Me.cboHistoryTypes.SelectedItem.Value))

                    Me.cboHistoryResults.Items.Add(_ht.Name)
                Next
                Me.cboHistoryResults.SelectedIndex = 0
            End If

            ' The combo is unbound first so its Items collection can be refilled by hand.
            Me.cboHistoryRegarding.DataSource = Nothing
            Me.cboHistoryRegarding.Items.Clear()

            For Each _pli As PickLists.PickListItem In HostFramework.Activities.GetRegardingPicklist(HostFramework.Activities.GetActivityType(datarow("History_ActivityName"))).Items
                Me.cboHistoryRegarding.Items.Add(_pli.Value)
            Next
            Me.cboHistoryRegarding.SelectedIndex = 0

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The run button is first reset to the email look: preview visible, email icon and "Send All
    ''' Emails". Only ACTIVITY, OPPORTUNITY, SCRIPT and NOACTION override it, so NOTE, HISTORY,
    ''' DOCUMENT and EMAIL keep the email defaults. Tabs 0–6 map in order and NOACTION uses tab 8;
    ''' an unknown value leaves the tab unchanged.
    ''' </summary>
    Private Sub cboAction_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.bbRunOutlookPreview.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Me.bbRunOutlookRun.ImageOptions.Image = Me.ImageListBB.Images("Email_32x32.png")
            Me.bbRunOutlookRun.ImageOptions.LargeImage = Me.ImageListBB.Images("Email_32x32.png")
            Me.bbRunOutlookRun.Caption = "Send All Emails"

            Select Case Me.cboActionType.SelectedItem.Value
                Case "ACTIVITY"
                    Me.tcActions.SelectedTabPageIndex = 0
                    Me.bbRunOutlookPreview.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbRunOutlookRun.ImageOptions.Image = Me.ImageListBB.Images("Calendar_32x32.png")
                    Me.bbRunOutlookRun.ImageOptions.LargeImage = Me.ImageListBB.Images("Calendar_32x32.png")
                    Me.bbRunOutlookRun.Caption = "Schedule Activities Now"
                Case "NOTE"
                    Me.tcActions.SelectedTabPageIndex = 1
                Case "HISTORY"
                    Me.tcActions.SelectedTabPageIndex = 2
                Case "OPPORTUNITY"
                    Me.tcActions.SelectedTabPageIndex = 3
                    Me.bbRunOutlookPreview.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbRunOutlookRun.ImageOptions.Image = Me.ImageListBB.Images("Opportunity_32x32.png")
                    Me.bbRunOutlookRun.ImageOptions.LargeImage = Me.ImageListBB.Images("Opportunity_32x32.png")
                    Me.bbRunOutlookRun.Caption = "Create Opportunities Now"
                Case "DOCUMENT"
                    Me.tcActions.SelectedTabPageIndex = 4
                Case "EMAIL"
                    Me.tcActions.SelectedTabPageIndex = 5
                Case "SCRIPT"
                    Me.tcActions.SelectedTabPageIndex = 6
                    Me.bbRunOutlookPreview.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbRunOutlookRun.ImageOptions.Image = Me.ImageListBB.Images("Scripts_32x32.png")
                    Me.bbRunOutlookRun.ImageOptions.LargeImage = Me.ImageListBB.Images("Scripts_32x32.png")
                    Me.bbRunOutlookRun.Caption = "Run Script Now"
                Case "NOACTION"
                    Me.tcActions.SelectedTabPageIndex = 8
                    Me.bbRunOutlookPreview.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    Me.bbRunOutlookRun.ImageOptions.Image = Me.ImageListBB.Images("Scripts_32x32.png")
                    Me.bbRunOutlookRun.ImageOptions.LargeImage = Me.ImageListBB.Images("Scripts_32x32.png")
                    Me.bbRunOutlookRun.Caption = "Run Now"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "cboAction_SelectedIndexChanged")
        End Try
    End Sub

#End Region

#Region "   METHODS - Loading Data - Reload Campaign Structure"

    Private Sub RefreshUI()
        Try

            ' For database "Sales" and ID 42 the task name becomes "ACT Notification Sales 42".
            Me.CurrentTaskName = ("ACT Notification " + HostFramework.CurrentDatabase + " " + datarow("ID"))


            ' All three known automation types get the same caption, and only Opportunity also
            ' locks cboType. Any other type shows just "Edit".
            Select Case Me.AutomationType
                Case AutomationType.Contact
                    Me.Text = "Edit" + " - " + datarow("Action_Name") + " - " + datarow("ID")
                    Me.lblCamID.Text = datarow("ID").ToString

                Case AutomationType.Opportunity
                    Me.Text = "Edit" + " - " + datarow("Action_Name") + " - " + datarow("ID")
                    Me.lblCamID.Text = datarow("ID").ToString
                    Me.cboType.Enabled = False

                Case AutomationType.General
                    Me.Text = "Edit" + " - " + datarow("Action_Name") + " - " + datarow("ID")
                    Me.lblCamID.Text = datarow("ID").ToString
                Case Else
                    Me.Text = "Edit"
                    Me.lblCamID.Text = datarow("ID").ToString
            End Select


            ' The schedule options control loads from the same row, together with padFile, the
            ' current database and the automation type.
            UsrTaskScheduleOptions1.LoadNotification(datarow, Me.padFile, HostFramework.CurrentDatabase, Me.AutomationType)

            ' When both the auto-send fields and the extra addresses are empty, every contact
            ' e-mail field name is written back into the row, each ending in ";", for example
            ' "E-mail;Alt E-mail;".
            If (datarow("Email_AutoSendEmailFlds") = "" And datarow("Email_AutoEmailTo") = "") Then
                Dim strFields As String = ""
                For Each _field As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                    If _field.ACTFieldType = Database.FieldDataType.eMail Then
                        strFields = strFields & _field.DisplayName & ";"
                    End If
                Next
                datarow("Email_AutoSendEmailFlds") = strFields
            End If

            Me.txtToCombined.Text = ""
            ' Each field name is wrapped in angle brackets and joined with "; ", and the empty
            ' piece after the trailing ";" is skipped. Literal addresses are then appended with a
            ' closing ";". For example, "E-mail;Alt;" plus "Team" gives "<E-mail>; <Alt>; Team;".
            For Each _fld As String In datarow("Email_AutoSendEmailFlds").Split(New Char() {";"c})
                If (_fld = "") Then
                Else
                    Me.txtToCombined.Text = Me.txtToCombined.Text + IIf(Me.txtToCombined.Text.Length <> 0, "; ", "") + "<" + _fld.Trim + ">"
                End If
            Next
            If Not datarow("Email_AutoEmailTo") = "" Then
                Me.txtToCombined.Text = Me.txtToCombined.Text + IIf(Me.txtToCombined.Text.Length <> 0, "; ", "") + datarow("Email_AutoEmailTo").ToString.Trim + ";"
            End If

            Me.txtCcCombined.Text = ""
            ' The flag is compared case-insensitively with "TRUE". The cc and bcc lists follow as
            ' " cc:…;" and " bcc:…;" segments in the same box.
            If datarow("Email_AutoSendToRecordManager").ToString.ToUpper = "TRUE" Then
                Me.txtCcCombined.Text = Me.txtCcCombined.Text & " " & "<Record Manager>" & " "
            End If

            If Not datarow("Email_AutoEmailcc") = "" Then
                Me.txtCcCombined.Text = Me.txtCcCombined.Text + " cc:" + datarow("Email_AutoEmailcc") + ";"
            End If
            If Not datarow("Email_AutoEmailbcc") = "" Then
                Me.txtCcCombined.Text = Me.txtCcCombined.Text + " bcc:" + datarow("Email_AutoEmailbcc") + ";"
            End If
            ' An empty count shows the default of 20. Otherwise non-numeric characters are
            ' stripped before conversion, so "30 emails" shows 30.
            If datarow("Email_AutoSendCount") = "" Then
                Me.numAutoSendCount.Text = 20
            Else
                Me.numAutoSendCount.Text = Convert.ToInt32(Gallanex.Common.Utilities.Strings.StripNonNumeric(datarow("Email_AutoSendCount")))
            End If

            UpdateTotalCount()

            Me.txtEmailSubject.Text = datarow("Email_Subject")

            ' The same stored subject fills both the manual and the automatic subject boxes.
            Me.txtEmailSubjectAuto.Text = datarow("Email_Subject")

            GridEX_Queries.RootTable.RowHeight = 16


            ' The order of tests matters: text starting with "SELECT" (case-sensitive) means
            ' ImpactList, then a GUID means Group, then ".QRY" or ".ORY" in the query name
            ' (case-insensitive) means contact or opportunity query. If nothing matches, cboType
            ' keeps its current value.
            If Me.datarow("Action_Group").ToString.StartsWith("SELECT") Then
                Me.cboType.SelectedValue = LookupTypes.ImpactList
            ElseIf Sql.IsGUID(Me.datarow("Action_Group").ToString) Then
                Me.cboType.SelectedValue = LookupTypes.Group
            ElseIf Me.datarow("Action_Query").ToUpper.Contains(".QRY") Then
                Me.cboType.SelectedValue = LookupTypes.ContactQuery
            ElseIf Me.datarow("Action_Query").ToUpper.Contains(".ORY") Then
                Me.cboType.SelectedValue = LookupTypes.OpportunityQuery
            End If

            ' This runs after the lookup type is chosen, so the list population sees the restored
            ' cboType.
            Me.PopulateLists()

            Me.PopulateUpdateValues()

            ' Only the exact preference value "FALSE" hides the fields panel, which then leaves
            ' the button caption reading "Show Fields".
            If Preferences.GetValue("Automation.InsertField.Visible") = "FALSE" Then
                Me.pnlFields.Visible = False
                Me.bbInsertField.Caption = IIf(Me.pnlFields.Visible, "Hide", "Show") + " Fields"
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try
    End Sub

#End Region

#Region " Update Option Properties to capture the view "

    ''' <summary>
    ''' Both properties read and write the checkboxes directly, so the form controls are the only
    ''' storage.
    ''' </summary>
    Public Property UpdateAfter() As Boolean
        Get
            Return Me.chkUpdateAfter.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkUpdateAfter.Checked = value
        End Set
    End Property

    Public Property UpdateUseToday() As Boolean
        Get
            Return Me.chkToday.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkToday.Checked = value
            ' The date picker is disabled whenever "today" is set through this property; ticking
            ' the checkbox in the UI does not pass through this setter.
            Me.dtDate.Enabled = Not value
        End Set
    End Property

#End Region

End Class
