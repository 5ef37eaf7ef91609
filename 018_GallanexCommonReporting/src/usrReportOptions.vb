' A Windows Forms user control that edits a report's automation options. It sets whether the
' exported report is emailed, either as an HTML body or as a PDF, Excel or HTML attachment. It
' also sets whether an activity is created and whether the detail and header/footer bands are
' hidden. LoadReport must run first: it assigns the report, which fills the activity combos from
' the report's database connection, then derives the .Auto settings path, hands the report to the
' embedded schedule control and applies any saved settings. SaveReminder saves the task, then
' writes every setting into the single parameters row and serialises it beside the report.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraPrinting

Public Class usrReportOptions
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Set by LoadReport and passed on to the schedule control; this control does not otherwise
    ''' branch on it.
    ''' </summary>
    Private AutoType As GallanexEnumorators.AutomationType = GallanexEnumorators.AutomationType.UNKNOWN
    ''' <summary>
    ''' Empty until LoadReport builds it; SaveReminder writes to whatever path it holds.
    ''' </summary>
    Private CurrentAutoRunFileName As String = String.Empty
    ''' <summary>
    ''' Every read and write in this control goes through row 0 of this DataSet's first table,
    ''' reached via StartUpRow.
    ''' </summary>
    Private dsStartUpParameters As DataSet = New AutoRunParameters
    Private _report As XtraReportACT
    Private _reportName As String = ""
    Private _padFile As String = ""
    Private RefreshUIEventHandler As EventHandler = AddressOf RefreshUI

    ''' <summary>
    ''' Raises an error when the table has no rows; LoadPreferenceFile adds a blank row in that
    ''' case, so it must run before SavePreferenceFile touches this property.
    ''' </summary>
    Friend ReadOnly Property StartUpRow() As DataRow
        Get
            Return dsStartUpParameters.Tables(0).Rows(0)
        End Get
    End Property
    ''' <summary>
    ''' Assigning a non-null report immediately queries its database to refill the activity combos.
    ''' Assigning Nothing leaves the combos as they were.
    ''' </summary>
    Public Property Report() As XtraReportACT
        Get
            Return _report
        End Get
        Set(ByVal Value As XtraReportACT)
            _report = Value
            If _report IsNot Nothing Then
                PopulateActivityCombos()
            End If
        End Set
    End Property

    Public Property PadFile() As String
        Get
            Return _padFile
        End Get
        Set(ByVal Value As String)
            _padFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Before LoadReport has assigned a report, RefreshUI finds Report empty and does nothing, so
    ''' the panels keep their designer state.
    ''' </summary>
    Private Sub MyBase_Load() Handles MyBase.Load
        RefreshUI()
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        PopulateCombos()
    End Sub
    ''' <summary>
    ''' Priority is a fixed list with High preselected. Activity types come sorted from
    ''' ACTIVITY_TYPE. Scheduled-for lists "[Record Manager]" first, then contacts whose IS_USER is
    ''' 'true'. Selecting index 0 needs at least one activity type row; otherwise the error surfaces
    ''' in LoadReport's handler, which logs it and skips the remaining load steps.
    ''' </summary>
    Private Sub PopulateActivityCombos()
        Dim sSQL As String
        Dim dtActivity As DataTable
        'populate priority combo

        cboActivityPriority.Items.Clear()
        cboActivityPriority.Items.Add("Low")
        cboActivityPriority.Items.Add("Medium")
        cboActivityPriority.Items.Add("High")
        cboActivityPriority.SelectedIndex = 2
        'activity type
        cboActivityType.Items.Clear()
        sSQL = "Select ACTIVITY_TYPE.ACTIVITY_TYPE From ACTIVITY_TYPE Order By ACTIVITY_TYPE.ACTIVITY_TYPE"
        dtActivity = New DataTable
        dtActivity = Data.GetDataTable(Me.Report.CurrentConnectionString, sSQL, "ACTData")
        For Each dr1 As DataRow In dtActivity.Rows
            cboActivityType.Items.Add(dr1.ItemArray(0).ToString)
        Next
        cboActivityType.SelectedIndex = 0
        cboScheduledFor.Items.Clear()
        cboScheduledFor.Items.Add("[Record Manager]")
        sSQL = "Select CONTACT.CONTACT, CONTACT.[E-MAIL], CONTACT.IS_USER From CONTACT Where CONTACT.IS_USER = 'true' ORDER BY CONTACT.Contact"
        dtActivity = Data.GetDataTable(Me.Report.CurrentConnectionString, sSQL, "ACTData")
        For Each dr1 As DataRow In dtActivity.Rows
            cboScheduledFor.Items.Add(dr1.ItemArray(0))
        Next
        cboScheduledFor.SelectedIndex = 0
    End Sub
    Private Sub PopulateCombos()
        'output types
        cboOutputTypes.Items.Clear()
        ' Each item pairs display text with an AutoActionOutputType value. LoadPreferenceFile and
        ' SavePreferenceFile set and read SelectedValue against these values, not the text.
        cboOutputTypes.Items.Add("PDF", ExportOptions.AutoActionOutputType.PDF)
        cboOutputTypes.Items.Add("Excel", ExportOptions.AutoActionOutputType.XLSX)
        cboOutputTypes.Items.Add("HTML", ExportOptions.AutoActionOutputType.HTML)
        cboOutputTypes.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' The order matters here. Report is set first so the combos exist before the saved settings
    ''' select items in them. The .Auto path must exist before LoadPreferenceFile reads it, and
    ''' RefreshUI runs last so the panels match the restored checkboxes. Any exception is logged and
    ''' ends the sequence early.
    ''' </summary>
    Public Sub LoadReport(ByRef report As XtraReportACT, currentPadFile As String, ByVal AutoType As GallanexEnumorators.AutomationType, ByRef usrReportEmail1 As usrReportEmail)
        Try
            Me.Report = report
            PadFile = currentPadFile
            Me.AutoType = AutoType
            ' The path is the report's folder, a backslash, the report's base name, and ".Auto",
            ' so the settings file always sits next to the report file.
            Me.CurrentAutoRunFileName = Computer.JustPath(Me.Report.ReportPath) & "\" & Computer.JustFileNameNoExt(Me.Report.ReportPath) & ".Auto"
            UsrTaskScheduleOptions1.LoadReport(Me.Report, PadFile, Me.AutoType)
            UsrTaskScheduleOptions1.LoadReportEmail(usrReportEmail1)
            Me.LoadPreferenceFile(Me.CurrentAutoRunFileName)
            RefreshUI()

        Catch ex As Exception
            LogError.Write(ex, "LoadReport")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the scheduled task first, then writes the settings row to the .Auto path that
    ''' LoadReport computed. Errors from either step are logged, not raised.
    ''' </summary>
    Public Sub SaveReminder()
        Try
            UsrTaskScheduleOptions1.SaveTask()
            SavePreferenceFile(CurrentAutoRunFileName, True)

        Catch ex As Exception
            LogError.Write(ex, "SaveReminder")
        End Try
    End Sub


#Region "UI Helpers"
    ''' <summary>
    ''' Builds an ObjectNamed from the minute count and the clock time that many minutes after
    ''' today's midnight. For example, 90 yields the short-time text for 1:30 AM in the current
    ''' culture. It returns Nothing if that fails.
    ''' </summary>
    Private Function getMinuteItem(ByVal minutes As Integer) As Object
        Try
            Return New ObjectNamed(minutes, Now.Date.AddMinutes(minutes).ToShortTimeString)
        Catch ex As Exception
            LogError.Write(ex, "getMinuteItem")
        End Try
        Return Nothing
    End Function
    Private Sub SetRecurrenceValues()
        Try
            If Me.DesignMode Then Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
    End Sub


    Private Sub SelectDaysOfWeek()
        If Me.DesignMode Then Exit Sub
    End Sub

    ''' <summary>
    ''' Returns False in every case, in the designer and at run time alike.
    ''' </summary>
    Public Function UpdateActivityRecurSpec() As Boolean
        If Me.DesignMode Then Return False
        Return False
    End Function

    ''' <summary>
    ''' The handlers are detached while controls are set, so these assignments cannot re-enter
    ''' RefreshUI. The suppress checkboxes also cannot fire their toggle handlers, which would flip
    ''' the report flags they were just copied from. After detaching and reattaching, each handler
    ''' is left attached exactly once.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            If Report IsNot Nothing Then
                RemoveHandler chkSendEmail.CheckedChanged, RefreshUIEventHandler
                RemoveHandler chkCreateActivity.CheckedChanged, RefreshUIEventHandler
                RemoveHandler chkSupressDetails.CheckedChanged, AddressOf chkSupressDetails_CheckedChanged
                RemoveHandler chkSupressHeader.CheckedChanged, AddressOf chkSupressHeader_CheckedChanged
                RemoveHandler EMAILRadAsAttachment.CheckedChanged, RefreshUIEventHandler
                RemoveHandler EMAILRadAsBody.CheckedChanged, RefreshUIEventHandler

                pnlEmailDetails.Enabled = chkSendEmail.Checked
                pnlActivityDetails.Enabled = chkCreateActivity.Checked
                ' The checkboxes are synced from the report rather than the report from the
                ' checkboxes. This is safe only because the toggle handlers are detached above.
                chkSupressDetails.Checked = Report.HideDetails
                chkSupressHeader.Checked = Report.HideHeaderFooter
                ' A white background marks the Regarding box as in use when activity creation is
                ' checked; WhiteSmoke marks it as inactive.
                txtRegarding.BackGroundColor = IIf(chkCreateActivity.Checked, Color.White, Color.WhiteSmoke)
                ' The output type matters only for attachments. An email sent as the body is
                ' always exported as HTML by SavePreferenceFile.
                cboOutputTypes.Enabled = EMAILRadAsAttachment.Checked

                AddHandler chkSendEmail.CheckedChanged, RefreshUIEventHandler
                AddHandler chkCreateActivity.CheckedChanged, RefreshUIEventHandler
                AddHandler chkSupressDetails.CheckedChanged, AddressOf chkSupressDetails_CheckedChanged
                AddHandler chkSupressHeader.CheckedChanged, AddressOf chkSupressHeader_CheckedChanged
                AddHandler EMAILRadAsAttachment.CheckedChanged, RefreshUIEventHandler
                AddHandler EMAILRadAsBody.CheckedChanged, RefreshUIEventHandler
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try
    End Sub
#End Region

#Region "Suppress Details Band and Header/Footer"
    ''' <summary>
    ''' This handler inverts the report flag instead of copying Checked. Each user click therefore
    ''' flips HideDetails once, and the two stay in step only while RefreshUI keeps the programmatic
    ''' sync from reaching here.
    ''' </summary>
    Private Sub chkSupressDetails_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSupressDetails.CheckedChanged
        Report.HideDetails = Not Report.HideDetails
    End Sub

    ''' <summary>
    ''' Like the details toggle, this flips HideHeaderFooter on each user change and relies on
    ''' RefreshUI detaching it during sync.
    ''' </summary>
    Private Sub chkSupressHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSupressHeader.CheckedChanged
        Report.HideHeaderFooter = Not Report.HideHeaderFooter
    End Sub
#End Region


    ''' <summary>
    ''' Loads mail settings from a folder under common application data, named from the support
    ''' folder and the assembly name. It shows them in the administrator dialog and stores them back
    ''' only on OK. SSL is enabled only when the stored value is exactly "TRUE". Saving writes the
    ''' upper-cased Boolean text "TRUE" or "FALSE", so the value round-trips.
    ''' </summary>
    Private Sub uiBtnSMTPSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Preferences As Preferences_StandAlone = Nothing

            Preferences = New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & GallanexEnumorators.GallanexSupportFolder & My.Application.Info.AssemblyName & "\")
            Dim f As New frmRunAdministrator
            Try
                f.EmailClient = CType(Preferences.GetValue("EmailClient"), ExportOptions.EmailClient)
                f.EmailAddress = Preferences.GetValue("EmailAddress")
                f.EmailSubject = Preferences.GetValue("EmailSubject")
                f.FromAddress = Preferences.GetValue("FromAddress")
                f.SMTPClient = Preferences.GetValue("SMTPClient")
                f.SMTPPort = Preferences.GetValue("SMTPPort")
                f.SMTPUserName = Preferences.GetValue("SMTPUserName")
                f.SMTPPassword = Preferences.GetValue("SMTPPassword")
                If Preferences.GetValue("EnableSsl") = "TRUE" Then
                    f.EnableSSL = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "frmRunAdministrator:SetValues")
            End Try

            If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try
                    Preferences.SetValue("EmailClient", CInt(f.EmailClient))
                    Preferences.SetValue("EmailAddress", f.EmailAddress)
                    Preferences.SetValue("EmailSubject", f.EmailSubject)
                    Preferences.SetValue("FromAddress", f.FromAddress)
                    Preferences.SetValue("SMTPClient", f.SMTPClient)
                    Preferences.SetValue("SMTPPort", f.SMTPPort)
                    Preferences.SetValue("SMTPUserName", f.SMTPUserName)
                    Preferences.SetValue("SMTPPassword", f.SMTPPassword)
                    Preferences.SetValue("EnableSsl", f.chkEnableSsl.Checked.ToString.ToUpper)
                Catch ex As Exception
                    LogError.Write(ex, "frmRunAdministrator:GetValues")
                End Try
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Any change to the delivery type redraws the enabled state of the panels.
    ''' </summary>
    Private Sub radTypeEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshUI()
    End Sub

    Private Sub radTypeActivity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshUI()
    End Sub
#Region "Preference Files"

    ''' <summary>
    ''' If the file is missing or unreadable, the DataSet is left as it was, since read errors are
    ''' swallowed. With no rows, a blank row is added so later StartUpRow calls succeed. Otherwise
    ''' the row's values are pushed into the controls.
    ''' </summary>
    Private Sub LoadPreferenceFile(ByVal AutoRunFileName As String)
        Try
            If System.IO.File.Exists(AutoRunFileName) Then
                Try
                    dsStartUpParameters.ReadXml(AutoRunFileName)
                Catch ex As Exception

                End Try
            End If

            If dsStartUpParameters.Tables(0).Rows.Count < 1 Then
                Dim dr1 As DataRow = dsStartUpParameters.Tables(0).NewRow
                dsStartUpParameters.Tables(0).Rows.Add(dr1)
            Else
                ' The output type, send-email and email-option fields are read without a DBNull
                ' check. A null in any of them raises an error that is logged, leaving the
                ' activity fields below unapplied.
                cboOutputTypes.SelectedValue = StartUpRow("actionoutputtype")
                chkSendEmail.Checked = StartUpRow("EMAILEmail")
                ' 0 selects email as body and 1 as attachment, mirroring how SavePreferenceFile
                ' writes EMAILOption; any other value leaves both radios unchanged.
                Select Case Convert.ToInt32(StartUpRow("EMAILOption"))
                    Case 0
                        EMAILRadAsBody.Checked = True
                    Case 1
                        EMAILRadAsAttachment.Checked = True
                End Select

                ' A missing ActivityCreate value means no activity, so the checkbox is cleared.
                chkCreateActivity.Checked = If(Not IsDBNull(StartUpRow("ActivityCreate")), Convert.ToBoolean(StartUpRow("ActivityCreate")), False)
                If Not IsDBNull(StartUpRow("ActivityType")) Then
                    cboActivityType.SelectedValue = StartUpRow("ActivityType")
                End If
                If Not IsDBNull(StartUpRow("ActivityPriority")) Then
                    cboActivityPriority.SelectedValue = StartUpRow("ActivityPriority")
                End If
                If Not IsDBNull(StartUpRow("ActivityScheduledFor")) Then
                    cboScheduledFor.SelectedValue = StartUpRow("ActivityScheduledFor")
                End If
                ' A null Regarding value becomes empty text instead of raising an error on
                ' assignment.
                txtRegarding.Text = If(IsDBNull(StartUpRow("ActivityRegarding")), "", StartUpRow("ActivityRegarding"))
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferenceFile")

        End Try
    End Sub

    ''' <summary>
    ''' Fills the row from the controls, the report and the schedule control, and adds fixed export
    ''' defaults that the UI does not expose. The action is always ToFile. It returns True once the
    ''' row is filled, even when nothing is written to disk. On any exception it logs and falls
    ''' through, returning the default False.
    ''' </summary>
    Private Function SavePreferenceFile(ByVal AutoRunFileName As String, ByVal SavetoHardDrive As Boolean) As Boolean
        Try
            '***************************
            StartUpRow("username") = UsrTaskScheduleOptions1.usr
            StartUpRow("pw") = UsrTaskScheduleOptions1.psw
            StartUpRow("ReportXfile") = Report.ReportPath
            StartUpRow("action") = ExportOptions.AutoAction.ToFile

            ' When the email is sent as the body, HTML is forced whatever the combo shows.
            ' Otherwise the extension follows the selected type: PDF gives .pdf, XLSX gives .xlsx,
            ' and anything else gives .html. All three use the same folder and base name as the
            ' .Auto path.
            If EMAILRadAsBody.Checked Then
                StartUpRow("actionoutputtype") = ExportOptions.AutoActionOutputType.HTML
                StartUpRow("actionoutputfilename") = Computer.JustPath(Me.Report.ReportPath) & "\" & Computer.JustFileNameNoExt(Me.Report.ReportPath) & ".html"
            Else
                StartUpRow("actionoutputtype") = cboOutputTypes.SelectedValue
                If cboOutputTypes.SelectedValue = ExportOptions.AutoActionOutputType.PDF Then
                    StartUpRow("actionoutputfilename") = Computer.JustPath(Me.Report.ReportPath) & "\" & Computer.JustFileNameNoExt(Me.Report.ReportPath) & ".pdf"
                Else
                    If cboOutputTypes.SelectedValue = ExportOptions.AutoActionOutputType.XLSX Then
                        StartUpRow("actionoutputfilename") = Computer.JustPath(Me.Report.ReportPath) & "\" & Computer.JustFileNameNoExt(Me.Report.ReportPath) & ".xlsx"
                    Else
                        StartUpRow("actionoutputfilename") = Computer.JustPath(Me.Report.ReportPath) & "\" & Computer.JustFileNameNoExt(Me.Report.ReportPath) & ".html"
                    End If
                End If
            End If

            StartUpRow("actionprintername") = ""
            StartUpRow("PageRange") = ""

            'email
            StartUpRow("EMAILEmail") = chkSendEmail.Checked
            ' Neither radio checked is stored as 0, the same as body, so a reload selects the body
            ' radio.
            If EMAILRadAsBody.Checked Then
                StartUpRow("EMAILOption") = 0
            Else
                If EMAILRadAsAttachment.Checked Then
                    StartUpRow("EMAILOption") = 1
                Else
                    StartUpRow("EMAILOption") = 0
                End If
            End If

            'activity
            StartUpRow("EMAILTo") = Report.EmailTo
            StartUpRow("EMAILCc") = Report.EmailCc
            StartUpRow("EMAILSubject") = Report.EmailSubject
            StartUpRow("EMAILBodyText") = Report.EmailBody
            StartUpRow("ActivityCreate") = chkCreateActivity.Checked
            StartUpRow("ActivityType") = cboActivityType.SelectedValue
            StartUpRow("ActivityPriority") = cboActivityPriority.SelectedValue
            StartUpRow("ActivityScheduledFor") = cboScheduledFor.SelectedValue
            StartUpRow("ActivityRegarding") = txtRegarding.Text

            'csv
            StartUpRow("CSVEncoding") = System.Text.Encoding.UTF8
            StartUpRow("CSVTextExportMode") = 0
            StartUpRow("CSVTextSeparator") = ","
            StartUpRow("CSVQuoteStringsWithSeparators") = False

            'img
            StartUpRow("IMGExportMode") = ImageExportMode.SingleFile
            StartUpRow("IMGFormat") = 0
            StartUpRow("IMGResolution") = 96

            'html
            StartUpRow("HTMLExportMode") = ImageExportMode.SingleFile
            StartUpRow("HTMLTitle") = Report.DisplayName
            StartUpRow("HTMLCharacterSet") = "Unicode (UTF-8)"
            StartUpRow("HTMLRemoveSecondarySymbols") = True
            StartUpRow("HTMLEmbedImagesInHTML") = True

            'xls
            StartUpRow("XLSExportMode") = 0
            StartUpRow("XLSSheetName") = "Sheet1"
            StartUpRow("XLSTextExportMode") = TextExportMode.Text
            StartUpRow("XLSShowGridLines") = False
            StartUpRow("XLSExportHyperlinks") = True

            'pdf
            StartUpRow("pdfCompressed") = True
            StartUpRow("pdfConvertImagesToJpeg") = True
            StartUpRow("pdfDocumentOptions_Application") = "Impact for ACT!"
            StartUpRow("pdfDocumentOptions_Author") = "Impact"
            StartUpRow("pdfDocumentOptions_Keywords") = ""
            StartUpRow("pdfDocumentOptions_Subject") = Report.DisplayName
            StartUpRow("pdfDocumentOptions_Title") = Report.DisplayName
            StartUpRow("pdfExportMode") = XlsExportMode.SingleFile
            StartUpRow("pdfImageQuality") = 3
            StartUpRow("pdfNeverEmbeddedFonts") = "Tahoma;Courier New"
            StartUpRow("pdfPasswordSecurityOptions_OpenPassword") = ""
            StartUpRow("pdfPasswordSecurityOptions_PermissionsPassword") = ""
            '***************************

            If SavetoHardDrive Then dsStartUpParameters.WriteXml(AutoRunFileName)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SavePreferenceFile")
        End Try
    End Function

#End Region

    Private Sub cboActivityType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboActivityType.SelectedIndexChanged
    End Sub

    Private Delegate Sub EventHandlerDoubleClicked(ByVal sender As Object, ByVal e As Global.Gallanex.Common.Classes.CustomDoubleClickEventArgs)

End Class
