' Builds the editor window for campaigns, notifications and automations on an Act framework host.
' The constructor stores the host objects, the dataset for the chosen automation type and the
' action identifiers. It then sets up either the automation panel or the campaign panel with its
' HTML editor, and ends with RefreshUI. The query-condition handler swaps which value-entry
' control is visible according to the Act data type of the selected contact or opportunity field,
' filling pick-list choices when needed. Further helpers fill the e-mail field checklist, the
' action types, the activity priorities and the scheduled-for users, and each clears its list
' first so calling it again does not duplicate entries.
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Campaigns
Imports Act.Framework.Activities
Imports Act.Framework.ComponentModel.UI
Imports Act.Framework.Database
Imports Act.Framework.Groups
Imports Act.Framework.Users

Imports System.Data.OleDb
Imports System.Drawing.Color

Imports Janus.Windows.GridEX

Imports DevExpress.Utils
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Security
Imports DevExpress.Utils.Drawing
Imports Act.UI.ExportDocumentEx
Imports HTMLEditor
Imports Janus.Windows.Common.Menu
Imports Janus.Windows.Common
Imports DevExpress.XtraBars
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data
Imports Janus.Data
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraRichEdit.API.Native
Imports Janus.Windows.EditControls

Partial Public Class frmCampaignEditor
    Inherits Form

    ''' <summary>
    ''' Windows Task Scheduler service object from the TaskScheduler library, created together with
    ''' the form instance.
    ''' </summary>
    Protected TaskService As TaskService = New TaskService
    Protected user As String = String.Empty
    Protected pw As String = String.Empty
    Protected TextNonSchedule As String = "(Create Schedule)"
    ''' <summary>
    ''' These values are filled once by the constructor from the arguments of the same names.
    ''' </summary>
    Private padFile As String = String.Empty
    Private actionName As String = String.Empty
    Private actionID As String = String.Empty
    Private selectString As String = String.Empty
    Private SQLCurrentWhere As String = String.Empty

    ''' <summary>
    ''' Chooses the layout: True shows the automation panel and the Save and Send ribbon pages,
    ''' False shows the campaign panel with the HTML editor.
    ''' </summary>
    Private IsAutomation As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so that the designer controls exist before any of them is
    ''' configured below.
    ''' </summary>
    Public Sub New(HostApplication As Object,
                   HostFramework As ActFramework,
                   ACTDatabasesTypes As ACTTableName,
                   ByVal sEntityname As String,
                   ByVal Preferences As Preferences_Impact,
                   ByVal autoType As GallanexEnumorators.AutomationType,
                   ByVal ds As DataSet,
                   ByVal ActionID As String,
                   ByVal ActionName As String,
                   ByVal selectString As String,
                   SQLCurrentWhere As String,
                   padfile As String,
                   ByVal IsAutomation As Boolean)

        InitializeComponent()
        ' Shows the wait cursor while the lists and the editor below are being built.
        Cursor.Current = Cursors.WaitCursor

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = sEntityname
        Me.Preferences = Preferences
        Me.AutomationType = autoType

        ' Only the dataset field that matches the automation type is set. An AutomationType
        ' outside these three cases leaves all three fields unset, and the ds argument goes
        ' unused.
        Select Case AutomationType
            Case GallanexEnumorators.AutomationType.Campaign
                dsCampaignTable = ds
            Case GallanexEnumorators.AutomationType.Notification
                dsNotificationTable = ds
            Case GallanexEnumorators.AutomationType.Automation
                dsAutomationTable = ds
        End Select

        Me.actionID = ActionID
        Me.actionName = ActionName
        Me.selectString = selectString
        Me.SQLCurrentWhere = SQLCurrentWhere
        Me.padFile = padfile
        ' The caption is the proper-cased entity name followed by " Fields".
        btnInsertFieldTable.Text = ProperCase(Entityname) & " Fields"
        Me.IsAutomation = IsAutomation

        GridExSetDefaultStyleFilters(GridEX_Contacts)

        ' The LookupTypes values stored with each entry are what cboFields_SelectedIndexChanged
        ' compares against cboType.SelectedValue. Only Contact Query and Opportunity Query lead to
        ' an input control being shown there.
        cboType.Items.Clear()
        cboType.Items.Add("Impact via List View", LookupTypes.ImpactList)
        cboType.Items.Add("Group", LookupTypes.Group)
        cboType.Items.Add("Contact Query", LookupTypes.ContactQuery)
        cboType.Items.Add("Opportunity Query", LookupTypes.OpportunityQuery)

        ' Defaults the lookup type to the first entry, Impact via List View, before the contact
        ' fields are populated.
        cboType.SelectedIndex = 0
        PopulateContactFields()

        ' Automation mode uses a narrower form at 1000 pixels and hides the layout, format, insert
        ' and preview ribbon pages. The HTML editor set up in the other branch is left
        ' unconfigured here.
        If Me.IsAutomation Then
            pnlAutomtionLeft.Dock = System.Windows.Forms.DockStyle.Fill
            pnlAutomtionLeft.Visible = True
            pnlCampaignLeft.Visible = False

            Me.Width = 1000

            rbnPageSave.Visible = True
            rbnPageSend.Visible = True
            rbnPageLayout.Visible = False
            rbnPageFormat.Visible = False
            rbnPageInsert.Visible = False
            rbnPagePreview.Visible = False

            pnlAutomtionLeft.Visible = True
            pnlAutomtionLeft.Dock = System.Windows.Forms.DockStyle.Fill
            pnlCampaignLeft.Visible = False
            PopluateAutomation()

        Else
            ' Campaign mode uses a wider form at 1300 pixels to make room for the HTML editor,
            ' which is configured and loaded below.
            pnlCampaignLeft.Dock = System.Windows.Forms.DockStyle.Fill
            pnlCampaignLeft.Visible = True
            pnlAutomtionLeft.Visible = False

            Me.Width = 1300

            pnlCampaignLeft.Visible = True
            pnlCampaignLeft.Dock = System.Windows.Forms.DockStyle.Fill
            pnlAutomtionLeft.Visible = False

            ' set license
            htmlEditControl1.LicenceActivationKey = "YOUR-LICENCE-ACTIVATION-KEY"
            htmlEditControl1.LicenceKey = "YOUR-LICENCE-KEY"
            ' set reference
            oEdit = htmlEditControl1
            htmlEditControl1.Padding = New Padding(10, 10, 10, 10)

            ' Each call names a built-in editor toolbar item by its key. The clipboard, undo and
            ' redo, character-style, print and alignment items and their separators are hidden,
            ' which leaves mainly the colour buttons and the custom buttons added further down.
            HideToolbar("tsbElementProperties")
            HideToolbar("tsbPrint")
            HideToolbar("tsbPrintPreview")
            HideToolbar("ToolStripSeparator2")
            HideToolbar("tsbUndo")
            HideToolbar("tsbRedo")
            HideToolbar("ToolStripSeparator1")
            HideToolbar("tsbCut")
            HideToolbar("tsbCopy")
            HideToolbar("tsbPaste")
            HideToolbar("ToolStripSeparator8")
            HideToolbar("tsbBold")
            HideToolbar("tsbItalic")
            HideToolbar("tsbUnderline")
            HideToolbar("tsbStrikeout")
            HideToolbar("tsbSuperscript")
            HideToolbar("tsbSubscript")
            HideToolbar("tsbPaste")

            ' Any failure while swapping in these two icons is caught and ignored, so construction
            ' carries on and the editor keeps its own images.
            Try
                htmlEditControl1.ToolStripItems("tsbForeColor").Image = ImageList1.Images("Colors.png")
                htmlEditControl1.ToolStripItems("tsbBackColor").Image = ImageList1.Images("Palette.png")
            Catch ex As Exception
            End Try

            HideToolbar("tsbAlignLeft")
            HideToolbar("tsbAlignCentre")
            HideToolbar("tsbAlignRight")
            HideToolbar("tsbAlignJustify")
            HideToolbar("ToolStripSeparator5")

            ' Inline spelling marks words as they are typed. Checking of the whole document is
            ' turned off just before the file is loaded.
            htmlEditControl1.EnableInlineSpelling = True

            ' The Table and Cell buttons are added disabled, while the two link buttons below
            ' start enabled. Each button is wired to its own click handler.
            btnTableProperties = htmlEditControl1.ToolStripItems.Add("Table")
            btnTableProperties.Padding = New Padding(2)
            btnTableProperties.DisplayStyle = ToolStripItemDisplayStyle.Text
            btnTableProperties.ImageScaling = ToolStripItemImageScaling.SizeToFit
            btnTableProperties.Enabled = False
            AddHandler btnTableProperties.Click, AddressOf btnTableProperties_Click

            btnCellProperties = htmlEditControl1.ToolStripItems.Add("Cell")
            btnCellProperties.Padding = New Padding(2)
            btnCellProperties.DisplayStyle = ToolStripItemDisplayStyle.Text
            btnCellProperties.ImageScaling = ToolStripItemImageScaling.SizeToFit
            btnCellProperties.Enabled = False
            AddHandler btnCellProperties.Click, AddressOf btnCellProperties_Click

            ' DisplayStyle is set first to Text and then to ImageAndText. The later assignment
            ' wins, so the button shows the Website image beside its caption.
            btnLinkWebGeneric = htmlEditControl1.ToolStripItems.Add("Web Link")
            btnLinkWebGeneric.Padding = New Padding(2)
            btnLinkWebGeneric.DisplayStyle = ToolStripItemDisplayStyle.Text
            btnLinkWebGeneric.ImageScaling = ToolStripItemImageScaling.SizeToFit
            btnLinkWebGeneric.Enabled = True
            btnLinkWebGeneric.Image = ImageList1.Images("Website.png")
            btnLinkWebGeneric.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            AddHandler btnLinkWebGeneric.Click, AddressOf btnLinkGeneric_Click

            ' This button is built the same way as Web Link but uses its own image and its own
            ' handler, btnLinkWP_Click.
            btnLinkWordPress = htmlEditControl1.ToolStripItems.Add("WP Link")
            btnLinkWordPress.Padding = New Padding(2)
            btnLinkWordPress.DisplayStyle = ToolStripItemDisplayStyle.Text
            btnLinkWordPress.ImageScaling = ToolStripItemImageScaling.SizeToFit
            btnLinkWordPress.Enabled = True
            btnLinkWordPress.Image = ImageList1.Images("Wordpress.png")
            btnLinkWordPress.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            AddHandler btnLinkWordPress.Click, AddressOf btnLinkWP_Click

            'to fix a problem where on loading spelling would typically pop up wrong.
            htmlEditControl1.SpellCheckDocument(False)
            ' The HTML file is loaded only after the toolbar is complete and checking of the whole
            ' document has been switched off.
            LoadHTMLFile()
        End If
        ' Runs in both modes as the last step, after every control it may read has been set up.
        RefreshUI()
    End Sub

    ''' <summary>
    '''   Processes Command Keys
    ''' </summary>
    ''' <param name = "msg">System.Windows.Forms.Message</param>
    ''' <param name = "keyData">System.Windows.Forms.Keys</param>
    ''' <returns>System.Boolean</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message,
                                               ByVal keyData As Keys) As Boolean
        'we need to override the default process and allow the escape key
        'to close the Window instead of default.
        If keyData = Keys.Escape Then
            'the window will close with the hide method.
            Close()
            ' Returning True marks Escape as handled, so the focused control never receives it.
            ' Every other key goes through the base handling unchanged.
            Return True
        Else
            ' pass the key through
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the value-entry area for a query condition. All six input controls are hidden
    ''' first, then the ones that suit the selected field's Act data type are shown. The cast of
    ''' cboFields.SelectedItem follows cboType: the list must hold ContactFieldDescriptor items for
    ''' Contact Query and OpportunityFieldDescriptor items for Opportunity Query. Otherwise the cast
    ''' throws and the error is only logged, leaving every control hidden.
    ''' </summary>
    Private Sub cboFields_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try

            'show hide the various controls depending on the field type
            'default is hide all controls
            txtText.Visible = False
            dtDate.Visible = False
            chkToday.Visible = False
            cboYesNo.Visible = False
            cboDropDown.Visible = False
            NumericEditBox.Visible = False

            ' For Impact via List View and Group lookups neither branch runs, so no input control
            ' is shown.
            If cboType.SelectedValue = LookupTypes.ContactQuery Then
                ' Timestamp, Coel and Time fields match cases with no statements, so they leave
                ' every control hidden. Types not listed at all do the same.
                Select Case DirectCast(cboFields.SelectedItem, ContactFieldDescriptor).ACTFieldType
                    Case FieldDataType.DateTime
                        dtDate.Visible = True
                        chkToday.Visible = True
                    Case FieldDataType.Timestamp
                        'most likely a created Date or created By field
                        'most likely not going to be in the search field.
                    Case FieldDataType.String,
                         FieldDataType.BigString,
                         FieldDataType.NotSpecified,
                         FieldDataType.Count,
                         FieldDataType.CountoftheOne,
                         FieldDataType.Text_date,
                         FieldDataType.PartialDate

                        'check to see if the field has a Pick list attached
                        If HostFramework.PickLists.GetPickList(DirectCast(cboFields.SelectedItem, ContactFieldDescriptor)) Is Nothing Then
                            txtText.Visible = True
                            txtText.TextAlign = HorizontalAlignment.Left
                            ' An empty mask lets the user type free text into the box.
                            txtText.Mask = ""
                        Else
                            cboDropDown.Visible = True
                            ' The list is cleared before it is refilled, so switching between
                            ' pick-list fields never mixes their choices. Each pick-list item is
                            ' added as its ToString text.
                            cboDropDown.Items.Clear()
                            For Each pllist As Object In HostFramework.PickLists.GetPickList(DirectCast(cboFields.SelectedItem, ContactFieldDescriptor)).Items
                                cboDropDown.Items.Add(pllist.ToString)
                            Next
                        End If

                    Case FieldDataType.Counter
                        NumericEditBox.Visible = True

                        ' Attributes are matched by comparing upper-cased type names, not by a
                        ' type test. When a DecimalPrecisionAttribute is found, its Right value
                        ' becomes DecimalDigits; for example, a Right of 2 sets DecimalDigits to
                        ' 2. Without that attribute the box keeps whatever DecimalDigits it
                        ' already had.
                        For Each attr In DirectCast(cboFields.SelectedItem, ContactFieldDescriptor).Attributes
                            Select Case attr.GetType.Name.ToUpper
                                Case GetType(DecimalPrecisionAttribute).Name.ToUpper
                                    NumericEditBox.DecimalDigits = DirectCast(attr, DecimalPrecisionAttribute).Right
                            End Select
                        Next
                    Case FieldDataType.LastUpdated
                        dtDate.Visible = True
                        chkToday.Visible = True
                    Case FieldDataType.LastUpdatedBy
                        'most likely not going to be in the search field. 
                        'BUT just in case, for date compare, we supply a date Control where they can type
                        dtDate.Visible = True
                        chkToday.Visible = True

                    ' Number fields get the same numeric box and decimal-precision lookup as
                    ' Counter fields.
                    Case FieldDataType.Number
                        NumericEditBox.Visible = True
                        For Each attr In DirectCast(cboFields.SelectedItem, ContactFieldDescriptor).Attributes
                            Select Case attr.GetType.Name.ToUpper
                                Case GetType(DecimalPrecisionAttribute).Name.ToUpper
                                    NumericEditBox.DecimalDigits = DirectCast(attr, DecimalPrecisionAttribute).Right
                            End Select
                        Next
                    Case FieldDataType.Coel
                    Case FieldDataType.Money
                        ' Money fields of contacts always get the numeric box. Only the
                        ' opportunity branch has the special case for the Status field.
                        NumericEditBox.Visible = True
                        For Each attr In DirectCast(cboFields.SelectedItem, ContactFieldDescriptor).Attributes
                            Select Case attr.GetType.Name.ToUpper
                                Case GetType(DecimalPrecisionAttribute).Name.ToUpper
                                    NumericEditBox.DecimalDigits = DirectCast(attr, DecimalPrecisionAttribute).Right
                            End Select
                        Next

                    Case FieldDataType.Time
                    ' A plain Date field shows the date picker without the Today option, unlike
                    ' DateTime and the LastUpdated types.
                    Case FieldDataType.Date
                        dtDate.Visible = True
                    Case FieldDataType.YesNo
                        ' Yes/No fields are entered through the Yes/No combo, not as free text.
                        cboYesNo.Visible = True
                End Select
            ElseIf cboType.SelectedValue = LookupTypes.OpportunityQuery Then
                ' Follows the contact branch case for case, but casts to
                ' OpportunityFieldDescriptor and asks the pick lists about opportunity fields.
                Select Case DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor).ACTFieldType
                    Case FieldDataType.DateTime
                        dtDate.Visible = True
                        chkToday.Visible = True
                    Case FieldDataType.Timestamp
                        'most likely a created Date or created By field
                        'most likely not going to be in the search field.
                    Case FieldDataType.String,
                         FieldDataType.BigString,
                         FieldDataType.NotSpecified,
                         FieldDataType.Count,
                         FieldDataType.CountoftheOne,
                         FieldDataType.Text_date,
                         FieldDataType.PartialDate

                        'check to see if the field has a Pick list attached
                        If HostFramework.PickLists.GetPickList(DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor)) Is Nothing Then
                            txtText.Visible = True
                            txtText.TextAlign = HorizontalAlignment.Left
                            txtText.Mask = ""
                        Else
                            cboDropDown.Visible = True
                            cboDropDown.Items.Clear()
                            For Each pllist As Object In HostFramework.PickLists.GetPickList(DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor)).Items
                                cboDropDown.Items.Add(pllist.ToString)
                            Next
                        End If

                    Case FieldDataType.Counter
                        ' get the decimal places
                        NumericEditBox.Visible = True

                        For Each attr In DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor).Attributes
                            Select Case attr.GetType.Name.ToUpper
                                Case GetType(DecimalPrecisionAttribute).Name.ToUpper
                                    NumericEditBox.DecimalDigits = DirectCast(attr, DecimalPrecisionAttribute).Right
                            End Select
                        Next
                    Case FieldDataType.LastUpdated
                        dtDate.Visible = True
                        chkToday.Visible = True
                    Case FieldDataType.LastUpdatedBy
                        'most likely not going to be in the search field. 
                        'BUT just in case, for date compare, we supply a date Control where they can type
                        dtDate.Visible = True
                        chkToday.Visible = True

                    Case FieldDataType.Number
                        ' get the decimal places
                        NumericEditBox.Visible = True

                        For Each attr In DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor).Attributes
                            Select Case attr.GetType.Name.ToUpper
                                Case GetType(DecimalPrecisionAttribute).Name.ToUpper
                                    NumericEditBox.DecimalDigits = DirectCast(attr, DecimalPrecisionAttribute).Right
                            End Select
                        Next
                    Case FieldDataType.Coel
                    Case FieldDataType.Money
                        ' A Money-typed opportunity field whose display name is exactly "Status"
                        ' gets a fixed four-entry drop-down instead of the numeric box. Exit
                        ' Select leaves the field-type Select, so the numeric setup below is
                        ' skipped for it.
                        If DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor).DisplayName = "Status" Then
                            'add dropdown of the items
                            cboDropDown.Visible = True
                            cboDropDown.Items.Clear()
                            cboDropDown.Items.Add("Open")
                            cboDropDown.Items.Add("Closed - Won")
                            cboDropDown.Items.Add("Closed - Lost")
                            cboDropDown.Items.Add("Inactive")
                            Exit Select
                        End If
                        ' get the decimal places
                        NumericEditBox.Visible = True
                        For Each attr In DirectCast(cboFields.SelectedItem, OpportunityFieldDescriptor).Attributes
                            Select Case attr.GetType.Name.ToUpper
                                Case GetType(DecimalPrecisionAttribute).Name.ToUpper
                                    NumericEditBox.DecimalDigits = DirectCast(attr, DecimalPrecisionAttribute).Right
                            End Select
                        Next

                    Case FieldDataType.Time
                    Case FieldDataType.Date
                        dtDate.Visible = True
                    Case FieldDataType.YesNo
                        cboYesNo.Visible = True
                End Select
            End If

        Catch ex As Exception
            ' Any failure is logged under the handler's name. Controls made visible before the
            ' failure stay as they are.
            LogError.Write(ex, "cboFields_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the e-mail field checklist with the display names of String-typed fields of the entity
    ''' chosen by ACTDatabasesTypes, each shown with image index 0. Errors here appear in a message
    ''' box, whereas the list helpers below write them to the log.
    ''' </summary>
    Private Sub PopulateEmailFields()
        Try
            chklstEmailFlds.Items.Clear()

            ' Populate this list with fields.
            Select Case ACTDatabasesTypes
                Case ACTTableName.Contact
                    For Each oField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                        If oField.ACTFieldType = FieldDataType.String Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(oField.DisplayName, 0))
                        End If
                    Next
                Case ACTTableName.Company
                    For Each oField As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors()
                        If oField.ACTFieldType = FieldDataType.String Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(oField.DisplayName, 0))
                        End If
                    Next
                Case ACTTableName.Group
                    For Each oField As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors()
                        If oField.ACTFieldType = FieldDataType.String Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(oField.DisplayName, 0))
                        End If
                    Next
                Case ACTTableName.Opportunity
                    ' Same filter as the other entities; the loop variable takes its type from the
                    ' descriptors that GetFieldDescriptors returns.
                    For Each oField In HostFramework.Opportunities.GetFieldDescriptors()
                        If oField.ACTFieldType = FieldDataType.String Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(oField.DisplayName, 0))
                        End If
                    Next
                ' Any other table type falls back to the contact fields, so the checklist is never
                ' left empty just because of an unmatched type.
                Case Else
                    For Each oField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                        If oField.ACTFieldType = FieldDataType.String Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(oField.DisplayName, 0))
                        End If
                    Next

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "frmSelectCustomField:lstFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry pairs a readable caption with a fixed upper-case code such as EMAIL or NOACTION.
    ''' Code that reads the selection must match these exact codes.
    ''' </summary>
    Public Sub PopulateActionsList()
        Try
            cboActionType.Items.Clear()

            cboActionType.Items.Add(New UIComboBoxItem("Schedule Activities", "ACTIVITY"))
            cboActionType.Items.Add(New UIComboBoxItem("Send Emails", "EMAIL"))
            cboActionType.Items.Add(New UIComboBoxItem("Create Opportunities", "OPPORTUNITY"))

            'System
            cboActionType.Items.Add(New UIComboBoxItem("Run Script", "SCRIPT"))
            cboActionType.Items.Add(New UIComboBoxItem("No Action", "NOACTION"))

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateActionsList")
        End Try
    End Sub

    ''' <summary>
    '''   Populates The Activity Priority List Box
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulatePriorityList()
        ' Reaches the framework through HostApplication, which is typed Object, so this call is
        ' resolved at run time and not through the HostFramework field used elsewhere. Each
        ' priority name serves as both the caption and the value.
        Try
            cboActivityPriority.Items.Clear()
            For Each oPriority As ActivityPriority In HostApplication.ActFramework.Activities.GetActivityPriorities(True)
                cboActivityPriority.Items.Add(New UIComboBoxItem(oPriority.Name, oPriority.Name))
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulatePriorityList")
        End Try
    End Sub

    ''' <summary>
    '''   Populates Schedule List
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PopulateScheduleForList()
        ' Contact's Record Manager is added before any user, so it always sits at index 0. Every
        ' later entry is labelled with the user's contact and carries the user's ID as text.
        Try
            cboScheduledFor.Items.Clear()
            cboScheduledFor.Items.Add(New UIComboBoxItem("Contact's Record Manager", ""))
            For Each oUser As User In HostFramework.Users.Users
                ' If a user's Contact is Nothing, ToString throws and the exception is logged. The
                ' loop then ends, and the list keeps only the entries added up to that point.
                cboScheduledFor.Items.Add(New UIComboBoxItem(oUser.Contact.ToString, oUser.ID.ToString))
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateScheduleForList")
        End Try
    End Sub

End Class
