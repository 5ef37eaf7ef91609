' Records a new history entry, or edits an existing one, for the host framework, and times how
' long it took. The constructor restores the saved window geometry, fills the default lists and
' timer settings, then loads either the passed History (edit mode) or the current contact (new
' mode). The duration is kept as TotalTimeSpan plus the running segment since StartTime.
' Timer1_Tick turns that sum into display text, a rounded minute count and a threshold colour, and
' the two duration combos change TotalTimeSpan directly. The OK buttons fold the running segment
' into TotalTimeSpan before Save or AddHistoryToCompany writes the record with EndTime = start +
' TotalTimeSpan, and the window geometry is stored under "Frm.<Name>." preference keys.
Imports Gallanex.Common.Utilities

Public Class frmRecordHistory
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    ''' <summary>
    ''' Nothing means a new record; it is set only in the constructor, and lAddingNew mirrors it.
    ''' </summary>
    Private History As Act.Framework.Histories.History


    ''' <summary>
    ''' Stays True unless the constructor receives a History; Save and AddHistoryToCompany choose
    ''' between creating and updating on this flag.
    ''' </summary>
    Private lAddingNew As Boolean = True
    ''' <summary>
    ''' Moment the current timer segment began; the elapsed part of the duration is always Now minus
    ''' this value.
    ''' </summary>
    Private StartTime As DateTime
    Public LastTimeSpan As New System.TimeSpan
    ''' <summary>
    ''' Accumulated duration without the running segment; the save methods add it to the start time
    ''' to get EndTime.
    ''' </summary>
    Public TotalTimeSpan As New System.TimeSpan
    ''' <summary>
    ''' TotalTimeSpan plus the running segment, recomputed on each tick and used for the clock text
    ''' and the colour thresholds.
    ''' </summary>
    Public RunningTotalSpan As New TimeSpan
    ''' <summary>
    ''' RunningTotalSpan rounded up to a multiple of numRoundTime minutes; it is the source of the
    ''' "N Min" text in cboDurationValue.
    ''' </summary>
    Public RunningTotalSpanRounded As New System.TimeSpan
    ''' <summary>
    ''' Rounding step in minutes read from the "RoundTimer" preference; 0 turns rounding off.
    ''' </summary>
    Public numRoundTime As Integer

    ''' <summary>
    ''' Minute thresholds for the background colour; 0 disables a threshold, and they are tested in
    ''' the order 1, 2, 3, so the last one reached wins.
    ''' </summary>
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer

    ''' <summary>
    ''' Defaults that SetTimerPreferences replaces with stored ARGB integers when the matching keys
    ''' are non-empty.
    ''' </summary>
    Public Thres1Color As Color = Color.White
    Public Thres2Color As Color = Color.LightYellow
    Public Thres3Color As Color = Color.Tomato

    ''' <summary>
    ''' PopulateDefault replaces this instance with the one it docks in pnlRTFEditor, and that later
    ''' instance is the one Save reads.
    ''' </summary>
    Friend ursRTFEditor As New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex

    'Subs
    Private cContactList As Act.Framework.Contacts.ContactList
    ''' <summary>
    ''' Filled from History in edit mode and written back unchanged by Save; in new mode only
    ''' cContactList gets a value.
    ''' </summary>
    Private cCompanyList As Act.Framework.Companies.CompanyList
    Private cGroupList As Act.Framework.Groups.GroupList
    Private cOpportunityList As Act.Framework.Opportunities.OpportunityList

    ''' <summary>
    ''' The steps run in a fixed order: geometry, then default lists, then the type handler, then
    ''' either the history or the new-record state, and the timer handlers last. Any exception
    ''' inside the Try is logged and the form still opens.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal History As Act.Framework.Histories.History)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.History = History

        Try
            LoadPreferences()

            PopulateDefault()

            ' Attached after PopulateDefault, so selecting "Other" there loads no result types.
            ' Attached before PopulateHistory, so selecting the stored type fills cboResults
            ' before that list is searched.
            AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged


            If Not (Me.History Is Nothing) Then
                Me.lAddingNew = False
                PopulateHistory()
                ' Called once directly to show the stored duration. StartTime was set to Now in
                ' PopulateDefault, so the elapsed part is close to zero, and the timer is not
                ' started in edit mode.
                Timer1_Tick(Nothing, Nothing)


                ' Attached only after that first tick has written cboDurationValue.Text, so the
                ' initial write cannot run the preset handler and reset TotalTimeSpan.
                AddHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            Else
                PopulateNewHistory()
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmRecordHistory:New")
        End Try

        ' Attached after set-up, so the item reloads and text writes made while building the form
        ' do not fire these handlers; they stay attached even if population threw.
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Copies the stored History into the controls. Selecting the type first matters, because that
    ''' selection rebinds cboResults to the history types that the result search then scans.
    ''' </summary>
    Private Sub PopulateHistory()
        Dim eTypes As Act.Framework.Histories.HistoryType
        Dim eResults As Act.Framework.Histories.HistoryType
        Dim eUser As Act.Framework.ActivityAvailUsers.AvailUser


        Try
            cContactList = Me.History.ContactList
            cCompanyList = Me.History.CompanyList
            cGroupList = Me.History.GroupList
            cOpportunityList = Me.History.OpportunityList


            Me.txtAttachedTo.Text = Me.AttachedToText(cContactList)

            Me.CalcboDate.Value = Me.History.StartTime

            With Me
                ' For each real activity type, fetches its history types and selects the entry
                ' whose list holds the stored HistoryTypeID. Exit For leaves only the inner loop,
                ' so a later matching entry would replace the selection, and the "Other" entry
                ' with a Nothing value is skipped.
                For Each oTypes As Gallanex.Common.Classes.Objects.ObjectNamed In cboTypes.Items
                    If Not oTypes.Value Is Nothing Then
                        For Each eTypes In .HostFramework.Histories.GetHistoryTypes(oTypes.Value)
                            If eTypes.HistoryTypeId = Me.History.HistoryTypeID Then
                                Me.cboTypes.SelectedItem = oTypes
                                Me.cboTypes.Enabled = True
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' Matches by Name against the list bound by cboTypes_SelectedIndexChanged. Enabled
                ' serves as the "found" flag because PopulateDefault disabled the combo.
                For Each eResults In Me.cboResults.Items
                    If eResults.Name = Me.History.HistoryType.Name Then
                        Me.cboResults.SelectedItem = eResults
                        Me.cboResults.Enabled = True
                        Exit For
                    End If
                Next

                ' No match, for example when the type stays on "Other": the binding is dropped and
                ' the stored HistoryType becomes the only item, so Save writes it back unchanged
                ' while the combo stays disabled.
                If Me.cboResults.Enabled = False Then
                    Me.cboResults.DataSource = Nothing
                    Me.cboResults.Items.Add(Me.History.HistoryType)
                    Me.cboResults.SelectedIndex = 0

                End If

            End With
            If Not (Me.cContactList Is Nothing) Then
                txtAttachedTo.Text = Me.AttachedToText(Me.cContactList)
            End If


            Me.CalcboDate.Value = Me.History.StartTime

            Me.CalcboTime.Value = Me.History.StartTime

            ' A history from 10:00 to 10:45 gives 0:45, which Save adds to the possibly edited
            ' start to rebuild EndTime.
            Me.TotalTimeSpan = Me.History.EndTime - Me.History.StartTime
            Me.cboDurationValue.Text = History.Duration
            Me.txtAttachments.Text = Me.History.AttachmentDisplayName

            Me.txtAttachments.Text = Me.History.AttachmentDisplayName

            Me.txtAssociated.Text = Me.History.AssociationSummary


            ' Matches an AvailUser by Key to ManageUserID; with no match the selection left by the
            ' data binding remains.
            For Each eUser In Me.cboUsers.Items
                If eUser.Key = Me.History.ManageUserID Then
                    Me.cboUsers.SelectedItem = eUser
                    Exit For
                End If
            Next

            Me.cboRegarding.Text = Me.History.Regarding
            Me.UiChkPrivate.Checked = Me.History.IsPrivate

            ' Details that start with "{\rtf" load as RTF and anything else loads as plain text;
            ' Save always writes TextRTF, so plain details come back as RTF.
            If Me.History.Details.StartsWith("{\rtf") Then
                Me.ursRTFEditor.TextRTF = Me.History.Details
            Else
                Me.ursRTFEditor.TextASC = Me.History.Details
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateHistory")
        End Try
    End Sub

    ''' <summary>
    ''' New mode: the current contact becomes the attached-to list, and the "AutoRunTimer"
    ''' preference, compared as the exact string "TRUE", decides whether timing starts at once.
    ''' </summary>
    Private Sub PopulateNewHistory()
        Try
            Me.cContactList = HostFramework.Contacts.GetContactAsContactList(Me.HostApplication.ApplicationState.CurrentContact)
            Me.txtAttachedTo.Text = Me.AttachedToText(Me.cContactList)

            If Me.Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                Me.Timer1.Start()
                ' Both buttons share UiBtnPlay_Click; UiBtnPlay is visible while the timer runs
                ' and UiBtnStop while it is stopped, the same pairing the toggle uses.
                Me.UiBtnPlay.Visible = True
                Me.UiBtnStop.Visible = False
                Me.cboDuration.Enabled = True
                Me.cboDurationValue.Enabled = False
                ' Reset here so the first segment is measured from the moment the timer actually
                ' starts.
                Me.StartTime = Now
                Me.UiBtnReset.Enabled = False
            Else
                ' Stopped state: the relative adjustments in cboDuration are disabled and the
                ' preset durations in cboDurationValue are available.
                Me.UiBtnPlay.Visible = False
                Me.UiBtnStop.Visible = True
                Me.cboDuration.Enabled = False
                Me.cboDurationValue.Enabled = True
                Me.UiBtnReset.Enabled = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateNewHistory")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the lists every mode needs. cboTypes gets one entry per activity type plus a final
    ''' "Other" entry, which is selected, while cboTypes and cboResults stay disabled until
    ''' PopulateHistory finds matches.
    ''' </summary>
    Private Sub PopulateDefault()

        Try
            Dim eType As Act.Framework.Activities.ActivityType

            With Me
                .cboTypes.Items.Clear()
                .cboResults.Items.Clear()
                .cboRegarding.Items.Clear()

                .cboTypes.DisplayMember = "Name"
                .cboResults.DisplayMember = "Name"
                .cboRegarding.DisplayMember = "Name"

                For Each eType In .HostFramework.Activities.GetActivityTypes(False)
                    .cboTypes.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(eType, eType.Name))
                Next
                ' Its value is Nothing, so the type handler passes Nothing to GetHistoryTypes and
                ' loads no regarding picklist for it.
                .cboTypes.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Nothing, "Other"))
                .cboTypes.SelectedIndex = .cboTypes.Items.Count - 1
                .cboTypes.Enabled = False
                .cboResults.Enabled = False


                .cboRegarding.SelectedItem = -1
                .cboRegarding.SelectedText = ""
                .cboRegarding.Text = ""


                .CalcboDate.Value = Now.Date
                .CalcboTime.Value = Now

                ' Bound to the available users; PopulateHistory later searches these items by Key.
                .cboUsers.DataSource = .HostFramework.Activities.GetAvailUsers
                .cboRegarding.SelectedText = ""
                .cboRegarding.Text = ""

                ' Baseline for the elapsed time; PopulateNewHistory and UiBtnPlay_Click set it
                ' again when a timer segment starts.
                Me.StartTime = Now

                ' The timer is not running yet, so this loads the absolute duration list; the
                ' order matters because SetTimerPopupItems chooses its list from Timer1.Enabled.
                Me.SetTimerPopupItems()
                Me.SetTimerPreferences()

                ursRTFEditor = New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
                ursRTFEditor.Dock = DockStyle.Fill
                ursRTFEditor.ShowToolbar = True

                Me.pnlRTFEditor.Controls.Add(ursRTFEditor)

            End With
        Catch ex As Exception
            LogError.Write(ex, "PopulateDefault")


        End Try

    End Sub

    ''' <summary>
    ''' Restores geometry only when an "X" value exists. The stored strings convert implicitly to
    ''' Integer, and a value that does not convert throws, is logged and leaves the designer size
    ''' and position.
    ''' </summary>
    Private Sub LoadPreferences()
        Try
            If Not Preferences.GetValue("Frm." _
                               & Me.Name & ".X") = String.Empty Then
                Me.Size = New System.Drawing.Size( _
                Preferences.GetValue("Frm." _
                               & Me.Name & ".Width"), Preferences.GetValue( _
                "Frm." & Me.Name & ".Height"))

                Dim p As Point = New Point(Preferences.GetValue( _
                                "Frm." & Me.Name & ".X"), _
                                           Preferences.GetValue("Frm." _
                                  & Me.Name & ".Y"))

                ' The saved point is applied only if it lies on a screen connected now, so a
                ' position on a removed monitor keeps the default location.
                For Each oScreen As Screen In Screen.AllScreens
                    If oScreen.Bounds.Contains(p) Then
                        Me.Location = p
                        Exit For
                    End If
                Next

                ' Maximized is applied after the size, so restoring the window returns to the
                ' saved size.
                If Preferences.GetValue("Frm." _
                            & Me.Name & ".Maximized") _
                = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                End If

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences:FormPosition")

        End Try

    End Sub

    ''' <summary>
    ''' Validating and Closing both persist the geometry, so it is stored on either path.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        SaveSettings()

    End Sub

    Friend Sub FormClosing(ByVal sender As Object, _
                          ByVal e As System.ComponentModel.CancelEventArgs) _
                          Handles MyBase.Closing
        SaveSettings()
    End Sub

    ''' <summary>
    ''' In the Normal state this stores the form's own bounds and "FALSE". Any other state,
    ''' minimized included, stores the bounds of the screen holding the form and "TRUE". Failures
    ''' are ignored.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            If Me.WindowState = FormWindowState.Normal Then

                Preferences.SetValue("Frm." & Me.Name & ".X", CStr(Me.Location.X))
                Preferences.SetValue("Frm." & Me.Name & ".Y", CStr(Me.Location.Y))
                Preferences.SetValue("Frm." & Me.Name & ".Width", CStr(Me.Size.Width))
                Preferences.SetValue("Frm." & Me.Name & ".Height", CStr(Me.Size.Height))
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "FALSE")

            Else

                Preferences.SetValue("Frm." & Me.Name & ".X", CStr(Screen.FromControl(Me).Bounds.Location.X))
                Preferences.SetValue("Frm." & Me.Name & ".Y", CStr(Screen.FromControl(Me).Bounds.Location.Y))
                Preferences.SetValue("Frm." & Me.Name & ".Width", CStr(Screen.FromControl(Me).Bounds.Size.Width))
                Preferences.SetValue("Frm." & Me.Name & ".Height", CStr(Screen.FromControl(Me).Bounds.Size.Height))
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "TRUE")

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the current value for each empty key. It runs at build time and again after the
    ''' settings dialog, and colour keys hold ARGB integers that convert implicitly for FromArgb.
    ''' </summary>
    Private Sub SetTimerPreferences()
        Try
            If Preferences.GetValue("RoundTimer") <> String.Empty Then
                numRoundTime = Preferences.GetValue("RoundTimer")
            End If
            If Preferences.GetValue("Thres1Time") <> String.Empty Then
                numThres1 = Preferences.GetValue("Thres1Time")
            End If
            If Preferences.GetValue("Thres2Time") <> String.Empty Then
                numThres2 = Preferences.GetValue("Thres2Time")
            End If
            If Preferences.GetValue("Thres3Time") <> String.Empty Then
                numThres3 = Preferences.GetValue("Thres3Time")
            End If
            If Preferences.GetValue("Thres1Color") <> String.Empty Then
                Thres1Color = Color.FromArgb(Preferences.GetValue("Thres1Color"))
            End If
            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                Thres2Color = Color.FromArgb(Preferences.GetValue("Thres2Color"))
            End If
            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                Thres3Color = Color.FromArgb(Preferences.GetValue("Thres3Color"))
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Picks the cboDuration list from the timer state. While the timer runs, the list holds
    ''' relative "+" and "-" steps split by a blank entry that the duration handler treats as a
    ''' no-op; while stopped, it holds plain durations.
    ''' </summary>
    Private Sub SetTimerPopupItems()

        Me.cboDuration.Items.Clear()

        If Me.Timer1.Enabled Then
            Me.cboDuration.Items.AddRange(New Object() {"+ 5 Minutes", "+ 10 Minutes", "+ 15 Minutes", "+ 30 Minutes", "+ 45 Minutes", "+ 1 Hour", "+ 2 Hours", "+ 3 Hours", "+ 4 Hours", _
                                                        "", _
                                                        "- 5 Minutes", "- 10 Minutes", "- 15 Minutes", "- 30 Minutes", "- 45 Minutes", "- 1 Hour", "- 2 Hours", "- 3 Hours", "- 4 Hours"})

        Else
            Me.cboDuration.Items.AddRange(New Object() {"5 Minutes", "10 Minutes", "15 Minutes", "30 Minutes", "45 Minutes", "1 Hour", "2 Hours", "3 Hours", "4 Hours"})

        End If

    End Sub

    ''' <summary>
    ''' Writes the form back to the framework and returns False on any failure, which keeps the
    ''' dialog open. The attachment is created from the text box when it names an existing file.
    ''' </summary>
    Private Function Save() As Boolean
        Try
            Dim cSubjectText As String = String.Empty
            Dim cDetailsText As String = String.Empty
            Dim cAttachmentsText As String = String.Empty
            Dim cDisplayName As String = String.Empty
            cSubjectText = Me.cboRegarding.Text
            cDetailsText = Me.ursRTFEditor.TextRTF
            cAttachmentsText = Me.txtAttachments.Text
            cDisplayName = ""

            ' The display name is the part after the last backslash, so "C:\Docs\a.pdf" gives
            ' "a.pdf"; text without a backslash gives an empty name.
            If Me.txtAttachments.Text.LastIndexOf("\") <> -1 Then
                cDisplayName = Me.txtAttachments.Text.Substring(Me.txtAttachments.Text.LastIndexOf("\") + 1)
            End If

            Dim Attachment As Act.Framework.SupplementalFiles.Attachment = Nothing

            ' When editing and the box still shows the stored display name, the stored attachment
            ' is kept.
            If System.IO.File.Exists(cAttachmentsText) Then
                Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.ActivityHistory, cAttachmentsText, cDisplayName, False)
            ElseIf Not Me.lAddingNew AndAlso Me.txtAttachments.Text = Me.History.AttachmentDisplayName Then
                Attachment = Me.History.Attachment
            End If

            ' The day comes from CalcboDate and the time of day from CalcboTime, e.g. 12 Jan plus
            ' 10:00 gives 12 Jan 10:00. EndTime adds TotalTimeSpan, so 0:45 gives 10:45.
            Dim startDate As DateTime = Me.CalcboDate.Value.Date + Me.CalcboTime.Value.TimeOfDay

            If Me.lAddingNew Then
                ' The record type is the selected cboResults item. The managing user is set on the
                ' created object before Update persists it, and with no user selected the
                ' framework's default stays.
                Dim newHist As Act.Framework.Histories.History = Me.HostFramework.Histories.CreateHistory(Me.cContactList, System.Guid.Empty, Me.cboResults.SelectedItem, Me.UiChkPrivate.Checked, startDate, startDate + Me.TotalTimeSpan, cSubjectText, cDetailsText, Attachment)
                If Not Me.cboUsers.SelectedItem Is Nothing Then
                    newHist.ManageUserID = CType(Me.cboUsers.SelectedItem, Act.Framework.ActivityAvailUsers.AvailUser).Key
                End If
                newHist.Update()
                Return True
            Else
                ' A text box that holds neither an existing file path nor the stored display name
                ' gives Nothing, which removes the attachment.
                Me.History.Attachment = Attachment
                Me.History.CompanyList = cCompanyList
                Me.History.ContactList = cContactList
                Me.History.GroupList = cGroupList
                Me.History.OpportunityList = cOpportunityList
                Me.History.Details = cDetailsText

                Me.History.HistoryType = Me.cboResults.SelectedItem
                Me.History.IsPrivate = Me.UiChkPrivate.Checked
                ' Without the Nothing check used in the new path, an empty user selection throws
                ' here, the outer handler logs it, and Save returns False.
                Me.History.ManageUserID = CType(Me.cboUsers.SelectedItem, Act.Framework.ActivityAvailUsers.AvailUser).Key
                Me.History.Regarding = Me.cboRegarding.Text
                Me.History.StartTime = startDate
                Me.History.EndTime = startDate + Me.TotalTimeSpan
                ' An Update failure shows the framework's message and returns False while the
                ' edited values stay in the form.
                Try
                    Me.History.Update()
                Catch ex As Exception
                    MessageBox.Show("The Sage ACT! SDK returned an error on 'History.Update()' method. Please contact Sage regarding this SDK message. It may not be supported at this time." _
                    & vbCr & vbCr & "SDK message: " & ex.Message _
                    , "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Return False

                End Try

                Return True
            End If

        Catch ex As Exception
            LogError.Write(ex, "Save")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' New path: contacts and the current company are passed, with the subject and details from
    ''' the form text. The edit path shows a message, updates only the attachment and falls through
    ''' to Return False, so the form stays open.
    ''' </summary>
    Public Function AddHistoryToCompany() As Boolean
        ' Unlike Save, the attachment comes only from an existing file path, and the new record
        ' goes to the current company as well as the chosen contacts. It is always non-private and
        ' ignores cboUsers.
        Try

            Dim cSubjectText As String = String.Empty
            Dim cDetailsText As String = String.Empty
            Dim cAttachmentsText As String = String.Empty
            Dim cDisplayName As String = String.Empty
            cSubjectText = Me.cboRegarding.Text
            cDetailsText = Me.ursRTFEditor.TextRTF
            cAttachmentsText = Me.txtAttachments.Text
            cDisplayName = ""

            If Me.txtAttachments.Text.LastIndexOf("\") <> -1 Then
                cDisplayName = Me.txtAttachments.Text.Substring(Me.txtAttachments.Text.LastIndexOf("\") + 1)
            End If

            Dim Attachment As Act.Framework.SupplementalFiles.Attachment = Nothing

            If System.IO.File.Exists(cAttachmentsText) Then
                Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.ActivityHistory, cAttachmentsText, cDisplayName, False)
            End If

            If Me.lAddingNew Then

                Dim startDate As DateTime = Me.CalcboDate.Value.Date + Me.CalcboTime.Value.TimeOfDay
                ' The start is computed as in Save, from the date picker's day and the time
                ' picker's time of day, and the end adds TotalTimeSpan.
                Dim newHist As Act.Framework.Histories.History = Me.HostFramework.Histories.CreateHistory(Me.cContactList, Nothing, HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompany), Nothing, Me.cboResults.SelectedItem, False, startDate, startDate + Me.TotalTimeSpan, cSubjectText, cDetailsText, Attachment)
                newHist.Update()
                Return True
            Else

                MessageBox.Show("Not implimented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If Not Attachment Is Nothing Then
                    Me.History.Attachment = Attachment
                End If
                Me.History.Update()
            End If


        Catch ex As Exception
            LogError.Write(ex, "AddHistoryToContact")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Stops timing and zeroes both spans, because Nothing is a zero TimeSpan, and shows the
    ''' stopped button state. StartTime is left alone because the next start sets it.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        Me.Timer1.Stop()
        Me.LastTimeSpan = Nothing
        Me.TotalTimeSpan = Nothing
        Me.cboDuration.Text = "00:00:00"
        ' A single space matches no preset, so the preset handler, if it fires, sets the total to
        ' zero.
        Me.cboDurationValue.Text = " "
        Me.UiBtnPlay.Visible = False
        Me.UiBtnStop.Visible = True
        Me.UiBtnReset.Enabled = False

    End Sub

    Private Sub UiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Rebinds the result list for the chosen type. Both lists are cleared first, and the regarding
    ''' picklist loads only for a real activity type, since "Other" has a Nothing value.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            With Me
                .cboResults.DataSource = Nothing
                .cboRegarding.DataSource = Nothing
                ' sender is used late-bound; its SelectedItem is an ObjectNamed whose value is the
                ' activity type, or Nothing for "Other".
                .cboResults.DataSource = .HostFramework.Histories.GetHistoryTypes(sender.SelectedItem.value)

                If Not sender.SelectedItem.value Is Nothing Then
                    Me.cboRegarding.DataSource = .HostFramework.Activities.GetRegardingPicklist(sender.SelectedItem.value).Items
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "cboTypes_SelectedIndexChanged")
        End Try

    End Sub

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores the strings "TRUE" or "FALSE", the same text PopulateNewHistory compares.
        Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    ''' <summary>
    ''' Only puts the chosen full path into txtAttachments; Save or AddHistoryToCompany creates the
    ''' attachment from that path later.
    ''' </summary>
    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim ofd As New OpenFileDialog

        ofd.DefaultExt = "*.*" : ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ofd.Filter = "All Files| *.*"
        ofd.Title = "Attachment"

        If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtAttachments.Text = ofd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Formats each contact as "Last, First [Company]" and joins them with "; ", so two contacts
    ''' give "L1, F1 [C1]; L2, F2". The comma is added even when both names are missing, a Nothing
    ''' list gives an empty string, and an exception returns the text built so far.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String
        Dim sRecips As String = String.Empty

        If cContactList Is Nothing Then
            Return String.Empty
        End If

        Try
            Dim cContact As Act.Framework.Contacts.Contact
            For Each cContact In cContactList
                If Not sRecips = String.Empty Then
                    sRecips += "; "
                End If

                If Not cContact.LastName = Nothing Then
                    sRecips += cContact.LastName.ToString.Trim
                End If
                sRecips += ", "
                If Not cContact.FirstName = Nothing Then
                    sRecips += cContact.FirstName.ToString.Trim
                End If

                If Not cContact.Company = Nothing Then
                    sRecips += " [" + cContact.Company.ToString.Trim + "]"
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "AttachedToText")
        End Try

        Return sRecips

    End Function

    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
        ' Modal settings dialog. Re-reading the timer preferences afterwards applies new rounding
        ' and thresholds from the next tick.
        Dim frmRecordHistoryOptions As New frmRecordHistoryOptions(Me.HostApplication, Me.HostFramework, Me.Preferences)
        frmRecordHistoryOptions.ShowDialog(Me.HostApplication)
        frmRecordHistoryOptions.Dispose()
        Me.SetTimerPreferences()

    End Sub

    ''' <summary>
    ''' While the timer runs, time elapsed since StartTime is added before saving so that EndTime
    ''' includes the current run.
    ''' </summary>
    Private Sub UibtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UibtnOK.Click
        If Me.Timer1.Enabled Then
            Me.TotalTimeSpan = Me.TotalTimeSpan.Add(DateTime.Now.Subtract(Me.StartTime))
        End If

        'If the record saved successfully
        If Me.Save Then
            'close the form
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub uiBtnOKCompany_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOKCompany.Click
        ' Same duration fold as UibtnOK_Click, before the record is written against the current
        ' company.
        If Me.Timer1.Enabled Then
            Me.TotalTimeSpan = Me.TotalTimeSpan.Add(DateTime.Now.Subtract(Me.StartTime))
        End If

        'If the record saved successfully
        If Me.AddHistoryToCompany Then
            'close the form
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' One toggle for both buttons. Stopping adds the running segment to TotalTimeSpan and enables
    ''' manual presets. Starting sets StartTime and detaches the preset handler, so the tick's
    ''' writes to cboDurationValue cannot reset the total. The popup list is reloaded at the end to
    ''' match the new state.
    ''' </summary>
    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnStop.Click, UiBtnPlay.Click
        If Me.Timer1.Enabled Then
            Me.Timer1.Stop()
            Me.UiBtnPlay.Visible = False
            Me.UiBtnStop.Visible = True
            Me.cboDuration.Enabled = False
            Me.cboDurationValue.Enabled = True
            ' Re-attached on each stop so a preset chosen while stopped replaces the total.
            AddHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            Me.TotalTimeSpan = Me.TotalTimeSpan.Add(DateTime.Now.Subtract(Me.StartTime))

            Me.UiBtnReset.Enabled = True
        Else
            Me.StartTime = Now
            Me.Timer1.Start()
            Me.UiBtnPlay.Visible = True
            Me.UiBtnStop.Visible = False
            Me.cboDuration.Enabled = True
            Me.cboDurationValue.Enabled = False
            RemoveHandler Me.cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
            Me.UiBtnReset.Enabled = True
        End If

        Me.SetTimerPopupItems()

    End Sub

    Private Sub txtAttachedTo_ButtonClick() Handles txtAttachedTo.Click
        Try
            ' The picker lists all contacts sorted by last name and then first name, both
            ' ascending, with the current list preselected.
            Dim oSortByLastName As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oSortByFirstName As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim sortCriteriaList( _
               1) As Act.Shared.Collections.SortCriteria

            sortCriteriaList(0) = _
               New Act.Shared.Collections.SortCriteria(oSortByLastName, ComponentModel.ListSortDirection.Ascending)
            sortCriteriaList(1) = _
               New Act.Shared.Collections.SortCriteria( _
               oSortByFirstName, ComponentModel.ListSortDirection.Ascending)

            Dim oContactPickerDialog As Act.UI.Contacts.ContactPickerDialog = _
               New Act.UI.Contacts.ContactPickerDialog( _
               Me.HostApplication, _
               HostFramework.Contacts.GetContacts(sortCriteriaList), Me.cContactList)

            ' The picker requires a selection; on Cancel the previous list is kept, and the text
            ' is refreshed either way.
            oContactPickerDialog.SelectedContactRequired = True

            'show the dialog
            If oContactPickerDialog.ShowDialog() = DialogResult.OK Then
                'if the OK button is clicked then keep the selected contacts.
                Me.cContactList = oContactPickerDialog.SelectedContacts
            End If

            txtAttachedTo.Text = Me.AttachedToText(Me.cContactList)
        Catch ex As Exception
            LogError.Write(ex, "txtContact_ButtonClick")

        End Try
    End Sub

    ''' <summary>
    ''' Same picker flow as txtAttachedTo_ButtonClick, started from the button.
    ''' </summary>
    Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
        Try
            Dim oSortByLastName As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oSortByFirstName As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim sortCriteriaList( _
               1) As Act.Shared.Collections.SortCriteria

            sortCriteriaList(0) = _
               New Act.Shared.Collections.SortCriteria(oSortByLastName, ComponentModel.ListSortDirection.Ascending)
            sortCriteriaList(1) = _
               New Act.Shared.Collections.SortCriteria( _
               oSortByFirstName, ComponentModel.ListSortDirection.Ascending)

            Dim oContactPickerDialog As Act.UI.Contacts.ContactPickerDialog = _
               New Act.UI.Contacts.ContactPickerDialog( _
               Me.HostApplication, _
               HostFramework.Contacts.GetContacts(sortCriteriaList), Me.cContactList)

            oContactPickerDialog.SelectedContactRequired = True

            'show the dialog
            If oContactPickerDialog.ShowDialog() = DialogResult.OK Then
                'if the OK button is clicked then keep the selected contacts.
                Me.cContactList = oContactPickerDialog.SelectedContacts
            End If

            txtAttachedTo.Text = Me.AttachedToText(Me.cContactList)

        Catch ex As Exception
            LogError.Write(ex, "UiBbtnContacts_Click")

        End Try
    End Sub

    Private Sub UiBtnAssociatedWith_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAssociatedWith.Click

    End Sub

    ''' <summary>
    ''' Opens the attachment with its associated program, preferring a path in the text box over the
    ''' stored attachment's file. In new mode History is Nothing, so when the text is not an
    ''' existing file the second test throws and is only logged.
    ''' </summary>
    Private Sub txtAttachments_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAttachments.MouseClick
        Try
            If System.IO.File.Exists(Me.txtAttachments.Text) Then
                System.Diagnostics.Process.Start(Me.txtAttachments.Text)

            ElseIf System.IO.File.Exists(Me.History.Attachment.FileName) Then

                System.Diagnostics.Process.Start(Me.History.Attachment.FileName)

            End If

        Catch ex As Exception
            LogError.Write(ex, "txtAttachments_MouseClick")

        End Try

    End Sub

    ''' <summary>
    ''' Schedules a follow-up activity of the first activity type (index 0) for the current contact.
    ''' The extended dialog is used only when both custom sub-entity managers exist and the edit
    ''' style read from the XML file is not ACT.
    ''' </summary>
    Private Sub UiBtnFollowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFollowUp.Click

        Try

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Get the Activities Manager from the HostFramework.
            Dim oExtendedActivityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
            Dim oExtendedRelationManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

            oExtendedActivityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            oExtendedRelationManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If Not oExtendedActivityManager Is Nothing And Not oExtendedRelationManager Is Nothing Then

                Dim schTicklerTypesDetails As System.Data.DataSet = Nothing
                Dim schTicklerEditStyle As Gallanex.Common.Classes.Activities.EditStyle

                schTicklerTypesDetails = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                schTicklerEditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(schTicklerTypesDetails, Me.HostFramework.Activities.GetActivityType(0).Name)

                ' Holding Ctrl and Alt while clicking forces the standard dialog whatever the
                ' stored style is.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    schTicklerEditStyle = Gallanex.Common.Classes.Activities.EditStyle.ACT
                End If

                If schTicklerEditStyle = Gallanex.Common.Classes.Activities.EditStyle.ACT Then
                    'Show the standard Schedule Activity dialog.
                    Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(0))
                Else
                    'Show the extended Schedule Activity dialog.
                    Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, _
                                                                 Me.HostFramework, _
                                                                 Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.dtStandard, _
                                                                 Me.HostFramework.Activities.GetActivityType(0), _
                                                                 Me.HostApplication.ApplicationState.CurrentContact, _
                                                                 "", schTicklerEditStyle, _
                                                                 oExtendedActivityManager, _
                                                                 oExtendedRelationManager)
                End If
            Else
                'Show the standard Schedule Activity dialog.
                Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(0))
            End If

        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuCall_Click")
        End Try

    End Sub
    ' Joined from 023's copy: the handlers that New and UiBtnPlay_Click attach with AddHandler.
   Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim diffTimespan As TimeSpan
      Dim newColor As System.Drawing.Color
      Dim TimeRounded As Double
      Try

         ' The display is TotalTimeSpan plus the time since StartTime, and it is also computed
         ' when the method is called directly while the timer is stopped. The text uses the Hours
         ' component only, so 25:10:00 shows as 01:10:00.
         diffTimespan = Date.Now.Subtract(StartTime)
         RunningTotalSpan = TotalTimeSpan.Add(diffTimespan)
         cboDuration.Text = CType(RunningTotalSpan.Hours, String).PadLeft(2, "0"c) + ":" + CType(RunningTotalSpan.Minutes, String).PadLeft(2, "0"c) + ":" + CType(RunningTotalSpan.Seconds, String).PadLeft(2, "0"c)

         If numRoundTime <> 0 Then
            ' Rounds up to the step: 7 min 20 s is 7.33 min, and with a step of 5 Ceiling(1.47) =
            ' 2 gives 10 min. Without rounding, the Ceiling below still turns 7.33 into "8 Min".
            TimeRounded = RunningTotalSpan.TotalMinutes
            TimeRounded = Math.Ceiling(TimeRounded / numRoundTime) * numRoundTime
            RunningTotalSpanRounded = New TimeSpan(0, 0, TimeRounded, 0, 0)
         Else
            RunningTotalSpanRounded = RunningTotalSpan
         End If

         cboDurationValue.Text = Math.Ceiling(RunningTotalSpanRounded.TotalMinutes).ToString & " Min"

         ' Selects the list item equal to the clock text if there is one; clock text normally
         ' matches no item.
         cboDuration.SelectedItem = cboDuration.Text

         'test for 1/2 second
         Select Case diffTimespan.Milliseconds
            Case Is < 500
               cboDuration.BackColor = Color.White
            Case Else
               cboDuration.BackColor = Color.WhiteSmoke
         End Select

         ' Starts from the default colour, and each reached threshold overwrites it. With
         ' thresholds 30/60/90, 75 minutes gives Thres2Color, and the form colour is assigned only
         ' when it changes, which avoids repainting every tick.
         newColor = DefaultBackColor

         If numThres1 <> 0 Then
            If numThres1 <= RunningTotalSpan.TotalMinutes Then
               newColor = Thres1Color
            End If
         End If

         If numThres2 <> 0 Then
            If numThres2 <= RunningTotalSpan.TotalMinutes Then
               newColor = Thres2Color
            End If
         End If

         If numThres3 <> 0 Then
            If numThres3 <= RunningTotalSpan.TotalMinutes Then
               newColor = Thres3Color
            End If
         End If

         If newColor.ToArgb <> Me.BackColor.ToArgb Then    'Only set backcolor if change
            Me.BackColor = newColor
         End If
      Catch ex As Exception
      End Try


   End Sub

   ''' <summary>
   ''' Applies a relative "+" or "-" step to TotalTimeSpan. The blank separator and any text that is
   ''' not a step leave it unchanged, and the tick afterwards refreshes the display.
   ''' </summary>
   Private Sub cboDuration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim newTimeSpan As TimeSpan
      Dim SelectedText As String = cboDuration.Text

      Select Case SelectedText
         Case "+ 5 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 5, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 10 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 10, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 15 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 15, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 30 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 30, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 45 Minutes"
            newTimeSpan = New TimeSpan(0, 0, 45, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 1 Hour"
            newTimeSpan = New TimeSpan(0, 1, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 2 Hours"
            newTimeSpan = New TimeSpan(0, 2, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 3 Hours"
            newTimeSpan = New TimeSpan(0, 3, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "+ 4 Hours"
            newTimeSpan = New TimeSpan(0, 4, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case ""

         Case "- 5 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -5, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 10 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -10, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 15 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -15, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 30 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -30, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 45 Minutes"
            newTimeSpan = New TimeSpan(0, 0, -45, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 1 Hour"
            newTimeSpan = New TimeSpan(0, -1, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 2 Hours"
            newTimeSpan = New TimeSpan(0, -2, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 3 Hours"
            newTimeSpan = New TimeSpan(0, -3, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
         Case "- 4 Hours"
            newTimeSpan = New TimeSpan(0, -4, 0, 0, 0)
            TotalTimeSpan = TotalTimeSpan.Add(newTimeSpan)
      End Select

      ' Clamps at zero, so a total of 0:10 followed by "- 15 Minutes" gives 0:00 rather than
      ' -0:05.
      If TotalTimeSpan.Ticks < 0 Then
         TotalTimeSpan = New TimeSpan(0, 0, 0, 0, 0)   ' Produce TimeSpan of 0.
      End If

      Timer1_Tick(sender, e)
   End Sub

   ''' <summary>
   ''' Replaces the total with an absolute preset and restarts the segment, so "1 Hr 30 Min" gives
   ''' 1:30:00 and, without rounding, "90 Min". Text that matches no preset sets zero.
   ''' </summary>
   Private Sub cboDurationValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
      LastTimeSpan = New TimeSpan
      TotalTimeSpan = New TimeSpan
      ' Produce a timespan of 0 using New TimeSpan() constructor.
      Select Case sender.text
         Case "15 Min"
            TotalTimeSpan = New TimeSpan(0, 15, 0)
         Case "30 Min"
            TotalTimeSpan = New TimeSpan(0, 30, 0)
         Case "45 Min"
            TotalTimeSpan = New TimeSpan(0, 45, 0)
         Case "1 Hr"
            TotalTimeSpan = New TimeSpan(1, 0, 0)
         Case "1 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(1, 30, 0)
         Case "2 Hr"
            TotalTimeSpan = New TimeSpan(2, 0, 0)
         Case "2 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(2, 30, 0)
         Case "3 Hr"
            TotalTimeSpan = New TimeSpan(3, 0, 0)
         Case "3 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(3, 30, 0)
         Case "4 Hr"
            TotalTimeSpan = New TimeSpan(4, 0, 0)
         Case "4 Hr 30 Min"
            TotalTimeSpan = New TimeSpan(4, 30, 0)
         Case Else
            TotalTimeSpan = New TimeSpan(0, 0, 0)
      End Select
      StartTime = Date.Now
      ' Detached around the tick because Timer1_Tick writes cboDurationValue.Text, which could
      ' otherwise re-enter this handler and reset the total again.
      RemoveHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
      Timer1_Tick(sender, e)
      ' Re-attached only while stopped; while the timer runs the box is disabled, and
      ' UiBtnPlay_Click adds the handler back when timing stops.
      If Timer1.Enabled = False Then
         AddHandler cboDurationValue.SelectedIndexChanged, AddressOf cboDurationValue_SelectedIndexChanged
      End If
   End Sub

End Class
