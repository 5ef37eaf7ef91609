' Lets the user time, edit and save a history entry for contacts, with a running clock, duration
' presets and colour warnings as time passes. The constructors store the host objects and, when
' editing, copy the stored history into the controls. Load then restores the window layout and
' fills the type, result, regarding and user lists, and can start the one-second timer. Time is
' split into TotalTimeSpan, the time already counted, and StartTime, where the live segment began;
' each tick shows their sum. OK adds the live segment to the total, and AddHistoryToContact writes
' a new history and deletes the one being edited.
Option Explicit On

Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActFrameworkExtensions
Imports Act.UI
Imports Act.UI.Contacts
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities

Public Class frmRecordHistoryExtended

    ''' <summary>
    ''' Start of the current live segment. Timer1_Tick, the play/stop handler and OK measure from
    ''' it; choosing a duration or starting the timer resets it to now.
    ''' </summary>
    Private StartTime As DateTime
    Public LastTimeSpan As TimeSpan = New TimeSpan
    ''' <summary>
    ''' Time counted before the current live segment; this, possibly rounded, becomes the saved
    ''' history's length.
    ''' </summary>
    Public TotalTimeSpan As TimeSpan = New TimeSpan
    ''' <summary>
    ''' TotalTimeSpan plus the live segment, recomputed on each tick and on duration entry, and the
    ''' value UpdateDurationText displays.
    ''' </summary>
    Public RunningTotalSpan As TimeSpan = New TimeSpan
    Public RunningTotalSpanRounded As TimeSpan = New TimeSpan
    ''' <summary>
    ''' Filled by SetTimerPreferences; AddHistoryToContact rounds the total up to a multiple of
    ''' numRoundTime minutes only when this is True and numRoundTime is not zero.
    ''' </summary>
    Public lRoundUpTime As Boolean
    Public numRoundTime As Integer
    ''' <summary>
    ''' Minute thresholds for the form colour in Timer1_Tick; a value of zero turns that threshold
    ''' off.
    ''' </summary>
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer
    ''' <summary>
    ''' Defaults used until SetTimerPreferences finds stored colours, which are read as ARGB
    ''' integers.
    ''' </summary>
    Public Thres1Color As Color = Color.White
    Public Thres2Color As Color = Color.LightYellow
    Public Thres3Color As Color = Color.Tomato
    ''' <summary>
    ''' Contacts the new history is attached to: passed in, taken from the edited history, taken
    ''' from the current contact at load, or chosen in the contact picker.
    ''' </summary>
    Private Property cContactList As ContactList
    Private Property cOpportunityList As OpportunityList
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private HistoryType As HistoryType
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Initial regarding text, applied again in Load after the regarding picklist is bound.
    ''' </summary>
    Private regarding As String
    Private cCompanyList As CompanyList
    Private cGroupList As GroupList
    ''' <summary>
    ''' History being edited, or Nothing for a new entry; saving creates a replacement and then
    ''' deletes this one.
    ''' </summary>
    Private History As Act.Framework.Histories.History
    Private lAddingNew As Boolean = False

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal HistoryType As Act.Framework.Histories.HistoryType, ByVal cContactList As ContactList, ByVal cOpportunityList As OpportunityList, ByVal History As Act.Framework.Histories.History)
        ' Passes an empty regarding, so an edited history's own regarding is used in
        ' PopulateHistory.
        Me.New(HostApplication, HostFramework, Preferences, HistoryType, cContactList, cOpportunityList, History, "")
    End Sub

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal HistoryType As HistoryType, ByVal cContactList As ContactList, ByVal cOpportunityList As OpportunityList, ByVal History As Act.Framework.Histories.History, ByVal regarding As String)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.HistoryType = HistoryType
        Me.cContactList = cContactList
        Me.cOpportunityList = cOpportunityList
        Me.History = History
        ' Provisional; Load sets StartTime again so the live segment counts from when the form
        ' appears.
        StartTime = Date.Now
        Me.regarding = regarding
        cboRegarding.Text = regarding
        cboRegarding.SelectedValue = regarding
        ' When editing, one direct tick turns the stored span into the display. For a history from
        ' 10:00 to 10:45, TotalTimeSpan is 45 minutes and the tick shows about 00:45:00, because
        ' StartTime was just set.
        If Not Me.History Is Nothing Then
            Me.lAddingNew = False
            PopulateHistory()
            Timer1_Tick(Nothing, Nothing)
        Else
        End If
        ' The handler is attached before the saved default is applied, so a selection change
        ' caused by the default or by the fallback index 0 sets TotalTimeSpan through it. An
        ' existing history keeps its stored duration.
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        Try
            ' Only a new history takes the saved default. Assigning the item raises the duration
            ' handler, which sets TotalTimeSpan and RunningTotalSpan. Any exception falls back to
            ' the first duration item.
            If Me.History Is Nothing AndAlso Me.Preferences.GetValue("AutoRunTimer.Default") <> String.Empty Then
                cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Me.Preferences.GetValue("AutoRunTimer.Default"), Me.Preferences.GetValue("AutoRunTimer.Default"))
                UpdateDurationText()
            End If
        Catch ex As Exception
            cboDuration.SelectedIndex = 0
        End Try

    End Sub

    Private Sub UpdateDurationText()
        ' Uses only the Hours, Minutes and Seconds parts, so whole days are not included. For
        ' 1:05:30 the box shows 01:05:30 and the combo shows "1 hour 5 Minutes".
        txtDuration.Text = RunningTotalSpan.Hours.ToString.PadLeft(2, "0"c) & ":" & RunningTotalSpan.Minutes.ToString.PadLeft(2, "0"c) & ":" & RunningTotalSpan.Seconds.ToString.PadLeft(2, "0"c)
        Dim sText As String = ""
        ' Zero parts are skipped, so a span under one minute leaves the combo text empty.
        If RunningTotalSpan.Hours > 0 Then
            If RunningTotalSpan.Hours = 1 Then
                sText &= "1 hour"
            Else
                sText &= RunningTotalSpan.Hours.ToString & " hours"
            End If

        End If

        If RunningTotalSpan.Minutes > 0 Then
            If RunningTotalSpan.Minutes = 1 Then
                sText &= " 1 Minute"
            Else
                sText &= " " & RunningTotalSpan.Minutes.ToString & " Minutes"
            End If
        End If
        cboDuration.Text = sText
    End Sub
    ''' <summary>
    ''' Chains to the constructor without contact or opportunity lists, which already fills an
    ''' edited history, then overrides its regarding and details. Details that start with "{\rtf"
    ''' are loaded as RTF; anything else is plain text.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal HistoryType As HistoryType, ByVal History As Act.Framework.Histories.History, ByVal sRegarding As String, sDetails As String)

        Me.New(HostApplication, HostFramework, Preferences, HistoryType, History)
        Me.regarding = sRegarding
        cboRegarding.Text = Me.regarding
        If sDetails.StartsWith("{\rtf") Then
            RichTextBox1.Rtf = sDetails
        Else
            RichTextBox1.Text = sDetails
        End If
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        Try
            If Me.History Is Nothing AndAlso Me.Preferences.GetValue("AutoRunTimer.Default") <> String.Empty Then
                cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Me.Preferences.GetValue("AutoRunTimer.Default"), Me.Preferences.GetValue("AutoRunTimer.Default"))
                UpdateDurationText()
            End If
        Catch ex As Exception
            cboDuration.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Takes no contact or opportunity lists. Contacts come from the edited history or, in Load,
    ''' from the application's current contact.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal HistoryType As HistoryType, ByVal History As Act.Framework.Histories.History)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.HistoryType = HistoryType
        Me.History = History
        StartTime = Date.Now


        If Not Me.History Is Nothing Then
            Me.lAddingNew = False
            PopulateHistory()
            Timer1_Tick(Nothing, Nothing)
        Else

        End If

        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        Try
            If Me.History Is Nothing AndAlso Me.Preferences.GetValue("AutoRunTimer.Default") <> String.Empty Then
                cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Me.Preferences.GetValue("AutoRunTimer.Default"), Me.Preferences.GetValue("AutoRunTimer.Default"))
                UpdateDurationText()
            End If
        Catch ex As Exception
            cboDuration.SelectedIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Copies the edited history into the form's lists and controls. Any exception is logged and
    ''' leaves the remaining controls as they were.
    ''' </summary>
    Private Sub PopulateHistory()
        Try
            cContactList = History.ContactList
            cCompanyList = History.CompanyList
            cGroupList = History.GroupList
            cOpportunityList = History.OpportunityList
            txtAttachments.Text = AttachedToText(cContactList)
            CalcboDate.Value = History.StartTime
            ' Finds the activity type whose history types include the stored HistoryTypeID by
            ' searching each type's history types in turn.
            For Each cboitem As Gallanex.Common.Classes.Objects.ObjectNamed In cboTypes.Items
                If Not cboitem.Value Is Nothing Then
                    For Each oItem As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes(CType(cboitem.Value, Act.Framework.Activities.ActivityType))
                        If oItem.HistoryTypeId = History.HistoryTypeID Then
                            cboTypes.SelectedItem.Value = cboitem
                            cboTypes.Enabled = True


                            Exit For
                        End If
                    Next

                End If
            Next

            ' Matches the result by history type name. When the result list is not enabled after
            ' the search, it is unbound and holds only the stored history type, so that type can
            ' still be selected.
            For Each cboitem As Act.Framework.Histories.HistoryType In cboResults.Items
                If cboitem.Name = History.HistoryType.Name Then
                    cboResults.SelectedItem.Value = cboitem
                    cboResults.Enabled = True
                    Exit For
                End If
            Next
            If Not cboResults.Enabled Then
                cboResults.DataSource = Nothing
                cboResults.Items.Add(History.HistoryType)
                cboResults.SelectedIndex = 0
            End If
            If cContactList IsNot Nothing Then
                txtAttachments.Text = AttachedToText(cContactList)
            End If
            CalcboDate.Value = History.StartTime
            CalcboTime.Value = History.StartTime
            ' Stored length, for example 09:00 to 09:30 gives 30 minutes; later ticks add live
            ' time on top of it.
            TotalTimeSpan = History.EndTime - History.StartTime
            cboDuration.Text = History.Duration
            ' Replaces the contact text set above with the history's attachment display name.
            txtAttachments.Text = History.AttachmentDisplayName
            txtAssociated.Text = History.AssociationSummary
            For Each cboitem As Act.Framework.ActivityAvailUsers.AvailUser In cboUsers.Items
                If cboitem.Key = History.ManageUserID Then
                    cboUsers.SelectedItem.Value = cboitem
                    Exit For
                End If
            Next

            cboRegarding.Text = History.Regarding
            ' A regarding passed to the constructor takes priority; otherwise the stored one is
            ' kept so Load can reapply it.
            If String.IsNullOrEmpty(regarding) Then regarding = History.Regarding
            ' Details starting with "{\rtf" are RTF. Details starting with "<" go through the
            ' shared RTF converter with a scratch RichTextBox. Anything else is plain text.
            If History.Details.StartsWith("{\rtf") Then
                RichTextBox1.Rtf = History.Details
            ElseIf History.Details.StartsWith("<") Then
                RichTextBox1.Rtf = RTF.ConvertMEMOtoASC(History.Details, New System.Windows.Forms.RichTextBox)
            Else
                RichTextBox1.Text = History.Details
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateHistory")
        End Try
    End Sub
    Private Sub frmHistoryTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Layout is restored only when an X position was saved. The saved location is applied
            ' only if some screen contains it, so the form does not open off every monitor;
            ' otherwise the default position stays.
            If Preferences.GetValue("Frm." & Name & ".X") <> String.Empty Then
                Size = New System.Drawing.Size(CInt(Preferences.GetValue("Frm." & Name & ".Width")), CInt(Preferences.GetValue("Frm." & Name & ".Height")))
                Dim PrevLocation As Point = New Point(CInt(Preferences.GetValue("Frm." & Name & ".X")), CInt(Preferences.GetValue("Frm." & Name & ".Y")))
                For Each frmScreen As Screen In Screen.AllScreens
                    If frmScreen.Bounds.Contains(PrevLocation) Then
                        Location = PrevLocation
                        Exit For
                    End If
                Next
                If Preferences.GetValue("Frm." & Name & ".Maximized") = "TRUE" Then WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmHistoryTimer_Load")
        End Try

        Try


            ' Lookup the contact from the global application state
            If cContactList Is Nothing Then
                ' The current contact becomes a one-item list, and its CompanyID drives the
                ' company lookup below.
                cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                txtAttachedContacts.Text = AttachedToText(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))

                ' The company is looked up from the first contact. When it is found, the history
                ' is also linked to that company and its name is shown as the association.
                Dim cCompany As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, cContactList(0).CompanyID)
                If cCompany IsNot Nothing Then
                    cCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)
                    txtAssociated.Text = HostApplication.ApplicationState.CurrentContact.Company
                End If
            Else
                txtAttachedContacts.Text = AttachedToText(cContactList)
            End If

            ' Add the list of available types to the type drop-down
            cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)

            ' Index 1 is the fallback before matching by name or restoring the index saved by OK.
            ' Errors there are logged and leave this selection.
            cboTypes.SelectedIndex = 1

            Try

                ' Matches the supplied history type's ActivityTypeName against each type item's
                ' Name and counts the position by hand.
                If Not HistoryType Is Nothing Then
                    Dim i As Integer = 0
                    For Each cboItem As Janus.Windows.EditControls.UIComboBoxItem In cboTypes.Items
                        If cboItem.Value.Name = HistoryType.ActivityTypeName Then
                            cboTypes.SelectedIndex = i
                            Exit For
                        End If
                        i += 1
                    Next
                Else
                    cboTypes.SelectedIndex = CInt(Preferences.GetValue("Types.SelectedIndex"))
                End If
            Catch ex As Exception
                LogError.Write(ex, "HistoryType")
            End Try

            cboResults.DisplayMember = "Name"
            ' Results are bound for the selected activity type, the first one is chosen, and then
            ' it is matched by name to the supplied history type if there is one.
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(CType(cboTypes.SelectedItem.Value, Act.Framework.Activities.ActivityType))
            cboResults.SelectedIndex = 0

            ' Select the default HistoryType

            If Not HistoryType Is Nothing Then
                Dim i As Integer = 0
                For Each cboItem As Janus.Windows.EditControls.UIComboBoxItem In cboResults.Items
                    If cboItem.Value.Name = HistoryType.Name Then
                        cboResults.SelectedIndex = i
                        Exit For
                    End If
                    i += 1
                Next
            End If

            ' Binding the picklist comes before setting the text, so the stored regarding is what
            ' remains visible.
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(CType(cboTypes.SelectedItem.Value, Act.Framework.Activities.ActivityType)).Items
            cboRegarding.Text = regarding

            ' This runs after PopulateHistory, so only a new history is set to the current
            ' date and time here.
            If History Is Nothing Then
                CalcboDate.Value = Date.Now.Date
                CalcboTime.Value = Date.Now()
            End If

            ' Selects the user whose Key equals the ID of the user's own contact record.
            cboUsers.DataSource = HostFramework.Activities.GetAvailUsers()
            For Each cbouser As Janus.Windows.EditControls.UIComboBoxItem In cboUsers.Items
                If CType(cbouser.Value, Act.Framework.ActivityAvailUsers.AvailUser).Key = HostFramework.Contacts.GetMyRecord.ID Then
                    cboUsers.SelectedItem = cbouser
                    Exit For
                End If
            Next

            ' An opportunity's first item name overrides both the association text and the
            ' regarding set above.
            If cOpportunityList IsNot Nothing Then
                txtAssociated.Text = cOpportunityList.Item(0).Name
                cboRegarding.Text = cOpportunityList.Item(0).Name
            End If

            ' Timing starts from load. An edited history's stored length is already in
            ' TotalTimeSpan, so the clock continues from it.
            StartTime = Date.Now
            Timer1.Interval = 1000

            ' While running, UiBtnPlay is shown and reset and duration entry are disabled; while
            ' stopped, UiBtnStop is shown. Both buttons share the toggle handler.
            If Me.Preferences.GetValue("AutoRunTimer.StartOnOpen") = "TRUE" Then
                Timer1.Start()
                UiBtnPlay.Visible = True
                UiBtnStop.Visible = False
                StartTime = Date.Now
                UiBtnReset.Enabled = False
                cboDuration.Enabled = False
            Else
                UiBtnPlay.Visible = False
                UiBtnStop.Visible = True
                UiBtnReset.Enabled = True
                cboDuration.Enabled = True
            End If

            ' Runs in the same Load call as Timer1.Start, and that timer ticks on the UI thread,
            ' so thresholds and colours are loaded before the first tick.
            SetTimerPreferences()

        Catch ex As Exception
            LogError.Write(ex, "HistoryType")
        End Try

        ' Attached last so the programmatic type selections above do not rebind the result and
        ' regarding lists through the handler.
        AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Also saves the window layout on Validating, not only on closing.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' Persist form



        SaveSettings()
    End Sub
    ''' <summary>
    ''' Detaches the handlers added in the constructors and Load before saving the layout.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        RemoveHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged
        RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

        SaveSettings()

    End Sub

    Public Sub SaveSettings()
        Try
            ' A normal window saves its own bounds. A maximized or minimized window saves the
            ' bounds of its screen with Maximized TRUE, so Load sizes it to that screen and then
            ' maximizes it.
            If Me.WindowState = FormWindowState.Normal Then
                Preferences.SetValue("Frm." & Name & ".X", Location.X.ToString)
                Preferences.SetValue("Frm." & Name & ".Y", Location.Y.ToString)
                Preferences.SetValue("Frm." & Name & ".Width", Size.Width.ToString)
                Preferences.SetValue("Frm." & Name & ".Height", Size.Height.ToString)
                Preferences.SetValue("Frm." & Name & ".Maximized", "FALSE")
            Else
                Preferences.SetValue("Frm." & Name & ".X", Screen.FromControl(Me).Bounds.Location.X.ToString)
                Preferences.SetValue("Frm." & Name & ".Y", Screen.FromControl(Me).Bounds.Location.Y.ToString)
                Preferences.SetValue("Frm." & Name & ".Width", Screen.FromControl(Me).Bounds.Size.Width.ToString)
                Preferences.SetValue("Frm." & Name & ".Height", Screen.FromControl(Me).Bounds.Size.Height.ToString)
                Preferences.SetValue("Frm." & Name & ".Maximized", "TRUE")
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveSettings")
        End Try

    End Sub

    ''' <summary>
    ''' Missing keys keep the current values. A value that cannot be converted throws, is logged,
    ''' and leaves the later keys unread, so the order of keys matters.
    ''' </summary>
    Private Sub SetTimerPreferences()
        Try

            If Preferences.GetValue("AutoRunTimer.RoundUp") = "TRUE" Then
                lRoundUpTime = True
            Else
                lRoundUpTime = False
            End If
            If Preferences.GetValue("RoundTimer") <> String.Empty Then
                numRoundTime = CInt(Preferences.GetValue("RoundTimer"))
            End If
            If Preferences.GetValue("Thres1Time") <> String.Empty Then
                numThres1 = CInt(Preferences.GetValue("Thres1Time"))
            End If
            If Preferences.GetValue("Thres2Time") <> String.Empty Then
                numThres2 = CInt(Preferences.GetValue("Thres2Time"))
            End If
            If Preferences.GetValue("Thres3Time") <> String.Empty Then
                numThres3 = CInt(Preferences.GetValue("Thres3Time"))
            End If
            If Preferences.GetValue("Thres1Color") <> String.Empty Then
                Thres1Color = Color.FromArgb(CInt(Preferences.GetValue("Thres1Color")))
            End If
            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                Thres2Color = Color.FromArgb(CInt(Preferences.GetValue("Thres2Color")))
            End If
            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                Thres3Color = Color.FromArgb(CInt(Preferences.GetValue("Thres3Color")))
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetPreferences")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' RunningTotalSpan = TotalTimeSpan + (now - StartTime). With 10 minutes counted and a
            ' segment started 2.5 minutes ago, the display is 00:12:30 and "12 Minutes".
            ' Constructors also call this directly with Nothing arguments.
            Dim tickTimeSpan As TimeSpan = DateTime.Now.Subtract(StartTime)

            RunningTotalSpan = (TotalTimeSpan).Add(tickTimeSpan)

            UpdateDurationText()

            ' Alternates between two light greys on each tick as a running indicator.
            If txtDuration.BackGroundColor = Color.WhiteSmoke Then
                txtDuration.BackGroundColor = Color.FromArgb(235, 235, 235)
            Else
                txtDuration.BackGroundColor = Color.WhiteSmoke
            End If

            ' Thresholds are tested in order and a later one wins. With 30, 60 and 90 at 75
            ' minutes, Thres2Color applies; below every set threshold the form is white.
            Dim mBackcolor As Color = Color.White
            If Not numThres1 = 0 Then
                If numThres1 <= RunningTotalSpan.TotalMinutes Then
                    mBackcolor = Thres1Color
                End If
            End If
            If Not numThres2 = 0 Then
                If numThres2 <= RunningTotalSpan.TotalMinutes Then
                    mBackcolor = Thres2Color
                End If
            End If
            If Not numThres3 = 0 Then
                If numThres3 <= RunningTotalSpan.TotalMinutes Then
                    mBackcolor = Thres3Color
                End If
            End If
            ' Compares ARGB values so BackColor is reassigned only when the colour actually
            ' changes.
            If mBackcolor.ToArgb <> BackColor.ToArgb Then
                BackColor = mBackcolor
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the form as a new history and returns True, or logs the exception and returns False.
    ''' It expects UibtnOK to have already added any live segment to TotalTimeSpan.
    ''' </summary>
    Public Function AddHistoryToContact() As Boolean

        Try
            Dim regarding As String = String.Empty
            Dim details As String = String.Empty
            Dim sFilename As String = String.Empty
            Dim sName As String = String.Empty

            regarding = CStr(cboRegarding.Text)
            details = RichTextBox1.Rtf
            sFilename = txtAttachments.Text
            sName = ""
            ' The attachment name is the text after the last backslash, and an attachment is
            ' created only when the text is a path to an existing file.
            If Not txtAttachments.Text.LastIndexOf("\") = -1 Then
                sName = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)
            End If
            Dim attachment1 As Act.Framework.SupplementalFiles.Attachment = Nothing
            If IO.File.Exists(sFilename) Then
                attachment1 = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.File_System_Local, sFilename, sName, False)
            End If

            ' Rounds up to the next multiple. With 37.5 minutes and numRoundTime 15, Ceiling(2.5)
            ' is 3, giving 45 minutes. Exactly 30 stays 30. TotalTimeSpan itself is overwritten.
            If lRoundUpTime Then
                If Not numRoundTime = 0 Then
                    Dim nRoundedH As Double = CDbl(TotalTimeSpan.TotalMinutes)

                    nRoundedH = System.Math.Ceiling(nRoundedH / CDbl(numRoundTime)) * CDbl(numRoundTime)
                    TotalTimeSpan = New TimeSpan(0, 0, CInt(nRoundedH), 0, 0)
                End If

            End If

            ' Date from the date picker plus the time of day from the time picker. This local
            ' variable shadows the StartTime field.
            Dim StartTime As DateTime = CalcboDate.Value.Date.AddMilliseconds(CalcboTime.Value.TimeOfDay.TotalMilliseconds)
            Dim EndTime As DateTime = StartTime.AddMilliseconds(TotalTimeSpan.TotalMilliseconds)

            ' The history is created with the picked contacts and result type. Its opportunity and
            ' company lists are then set and Update saves them.
            Dim cHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContactList, Guid.Empty, CType(cboResults.SelectedItem.Value, Act.Framework.Histories.HistoryType), False, StartTime, EndTime, regarding, details, attachment1)

            cHistory.OpportunityList = Me.cOpportunityList
            cHistory.CompanyList = Me.cCompanyList
            cHistory.Update()
            ' Editing replaces the record: the old history is deleted only after the new one has
            ' been saved, and a failed delete makes the function return False.
            If Not History Is Nothing Then
                HostFramework.Histories.DeleteHistory(History)
            End If
            AddHistoryToContact = True

        Catch ex As Exception
            LogError.Write(ex, "AddHistoryToContact")
            AddHistoryToContact = False
        End Try


    End Function


    ''' <summary>
    ''' Stops timing and clears the counted total, then re-enables manual duration entry.
    ''' RunningTotalSpan keeps its last value until the next duration change or tick.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        'stop
        Try

            Timer1.Stop()

            LastTimeSpan = New TimeSpan
            TotalTimeSpan = New TimeSpan
            txtDuration.Text = "00:00:00"
            cboDuration.Text = " "
            UiBtnPlay.Visible = False
            UiBtnStop.Visible = True
            UiBtnReset.Enabled = False
            cboDuration.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "UiBtnReset_Click")
        End Try

    End Sub

    Private Sub UiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub cboTypes_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Try
            ' A new activity type rebuilds the result list, selecting its first entry, and the
            ' regarding picklist for that type.
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(CType(cboTypes.SelectedItem.Value, Act.Framework.Activities.ActivityType))
            cboResults.SelectedIndex = 0
            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(CType(cboTypes.SelectedValue, Act.Framework.Activities.ActivityType)).Items
        Catch ex As Exception
            LogError.Write(ex, "cboTypes_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Only the chosen path is stored; the file is checked and attached when the history is saved.
    ''' </summary>
    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim oOpenFileDialog As New OpenFileDialog

        oOpenFileDialog.DefaultExt = "*.*"
        oOpenFileDialog.InitialDirectory = Application.StartupPath
        oOpenFileDialog.Filter = "All Files| *.*"
        oOpenFileDialog.Title = "Attachment"

        If oOpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtAttachments.Text = oOpenFileDialog.FileName

        End If

    End Sub

    ''' <summary>
    ''' Builds "Last, First [Company]" for each contact, joined by "; ". A missing last name still
    ''' leaves ", First", a missing company drops the brackets, and a Nothing list gives an empty
    ''' string.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As ContactList) As String
        AttachedToText = String.Empty
        Try
            If Not cContactList Is Nothing Then
                For Each cContact As Contact In cContactList
                    If Not AttachedToText = String.Empty Then
                        AttachedToText &= "; "
                    End If

                    If Not cContact.LastName = Nothing Then
                        AttachedToText &= cContact.LastName.ToString.Trim
                    End If

                    AttachedToText &= ", "

                    If Not cContact.FirstName = Nothing Then
                        AttachedToText &= cContact.FirstName.ToString.Trim
                    End If
                    If Not cContact.Company = Nothing Then
                        AttachedToText &= " [" & cContact.Company.ToString.Trim & "]"
                    Else
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "AttachedToText")

        End Try
    End Function
    ''' <summary>
    ''' After the modal settings dialog, the preferences are reread and the default duration is
    ''' applied again. While the timer runs the duration handler is detached, so only the display is
    ''' refreshed.
    ''' </summary>
    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
        Try
            Dim x As New frmHistoryTimerSettings(HostApplication, HostFramework, Preferences)
            x.ShowDialog(Me)
            x.Dispose()
            SetTimerPreferences()
            cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Preferences.GetValue("AutoRunTimer.Default"), Preferences.GetValue("AutoRunTimer.Default"))
            UpdateDurationText()
        Catch ex As Exception
            LogError.Write(ex, "UiBtnSettings_Click")
        End Try
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        ' A running segment is added to the total before saving. On success the chosen type index
        ' is stored for the next new history and the form closes; on failure it stays open.
        If Timer1.Enabled Then
            TotalTimeSpan = TotalTimeSpan.Add(DateTime.Now.Subtract(StartTime))
        End If
        If AddHistoryToContact() Then
            Preferences.SetValue("Types.SelectedIndex", CStr(cboTypes.SelectedIndex))

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both buttons toggle the timer. Stopping adds the live segment to the total and reattaches
    ''' the duration handler. Starting marks a new segment and detaches the handler so duration
    ''' changes cannot reset the total mid-run.
    ''' </summary>
    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnStop.Click, UiBtnPlay.Click
        Try

            txtDuration.BackGroundColor = Color.WhiteSmoke

            If Timer1.Enabled Then
                Timer1.Stop()

                UiBtnPlay.Visible = False
                UiBtnStop.Visible = True
                AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
                TotalTimeSpan = TotalTimeSpan.Add(DateTime.Now.Subtract(StartTime))
                UiBtnReset.Enabled = True
                cboDuration.Enabled = True

            Else
                StartTime = DateTime.Now
                Timer1.Start()

                UiBtnPlay.Visible = True
                UiBtnStop.Visible = False
                RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
                cboDuration.Enabled = False
                UiBtnReset.Enabled = False

            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnPlay_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Resets the total and then sets it from the selected text. Preset labels map to fixed spans,
    ''' for example "1 Hr 30 Min" gives 1:30:00. Other text goes through the shared
    ''' numeric-stripping helper and is read as whole minutes, and text that fails to convert is
    ''' logged with the total left at zero.
    ''' </summary>
    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            LastTimeSpan = New TimeSpan
            TotalTimeSpan = New TimeSpan
            Dim cboDurationValue As Object = sender.text

            If cboDurationValue = "5 Min" OrElse cboDurationValue = "5 Minutes" Then
                TotalTimeSpan = New TimeSpan(0, 5, 0)
            ElseIf cboDurationValue = "10 Min" OrElse cboDurationValue = "10 Minutes" Then
                TotalTimeSpan = New TimeSpan(0, 10, 0)
            ElseIf cboDurationValue = "15 Min" OrElse cboDurationValue = "15 Minutes" Then
                TotalTimeSpan = New TimeSpan(0, 15, 0)
            ElseIf cboDurationValue = "20 Min" OrElse cboDurationValue = "20 Minutes" Then
                TotalTimeSpan = New TimeSpan(0, 20, 0)
            ElseIf cboDurationValue = "30 Min" OrElse cboDurationValue = "30 Minutes" Then
                TotalTimeSpan = New TimeSpan(0, 30, 0)
            ElseIf cboDurationValue = "45 Min" OrElse cboDurationValue = "45 Minutes" Then
                TotalTimeSpan = New TimeSpan(0, 45, 0)
            ElseIf cboDurationValue = "1 Hr" OrElse cboDurationValue = "1 Hour" Then
                TotalTimeSpan = New TimeSpan(1, 0, 0)
            ElseIf cboDurationValue = "1 Hr 30 Min" Then
                TotalTimeSpan = New TimeSpan(1, 30, 0)
            ElseIf cboDurationValue = "2 Hr" OrElse cboDurationValue = "2 Hours" Then
                TotalTimeSpan = New TimeSpan(2, 0, 0)
            ElseIf cboDurationValue = "2 Hr 30 Min" Then
                TotalTimeSpan = New TimeSpan(2, 30, 0)
            ElseIf cboDurationValue = "3 Hr" OrElse cboDurationValue = "3 Hours" Then
                TotalTimeSpan = New TimeSpan(3, 0, 0)
            ElseIf cboDurationValue = "3 Hr 30 Min" Then
                TotalTimeSpan = New TimeSpan(3, 30, 0)
            ElseIf cboDurationValue = "4 Hr" OrElse cboDurationValue = "4 Hours" Then
                TotalTimeSpan = New TimeSpan(4, 0, 0)
            ElseIf cboDurationValue = "4 Hr 30 Min" Then
                TotalTimeSpan = New TimeSpan(4, 30, 0)
            Else
                Dim mins As Integer = System.Convert.ToInt32(Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(sender.text))))
                TotalTimeSpan = New TimeSpan(0, mins, 0)
            End If

            ' The total becomes the whole displayed duration, and a later start measures its
            ' segment from now.
            StartTime = DateTime.Now
            RunningTotalSpan = TotalTimeSpan


            UpdateDurationText()

        Catch ex As Exception
            LogError.Write(ex, "cboDurationValue_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub txtAttachedTo_ButtonClick()
        Try
            ' The picker lists all contacts sorted by last name, then first name, ascending, with
            ' the current list preselected and at least one selection required.
            Dim oSortFiled1 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim oSortFiled2 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            Dim oSortCriteria() As Act.Shared.Collections.SortCriteria = {New Act.Shared.Collections.SortCriteria(CType(oSortFiled1, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending), New Act.Shared.Collections.SortCriteria(CType(oSortFiled2, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)}

            Dim oContactForm As New ContactPickerDialog(Me.HostApplication, HostFramework.Contacts.GetContacts(oSortCriteria), cContactList)
            oContactForm.SelectedContactRequired = True
            If oContactForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Cancel keeps the previous list, but the attached-contacts text is refreshed in
                ' both cases.
                cContactList = oContactForm.SelectedContacts
            End If
            txtAttachedContacts.Text = AttachedToText(cContactList)

        Catch ex As Exception
            LogError.Write(ex, "txtContact_ButtonClick")
        End Try
    End Sub

    Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
        txtAttachedTo_ButtonClick()
    End Sub

    Private Sub UiBtnFollowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFollowUp.Click
        Try

            ' Both branches give the modal edit style.
            Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = CType(Gallanex.Common.Classes.Activities.EditStyle.Modal, Gallanex.Common.Classes.Activities.EditStyle)

            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                oEditStyle = CType(Gallanex.Common.Classes.Activities.EditStyle.Modal, Gallanex.Common.Classes.Activities.EditStyle)
            End If

            ' Opens a new activity of the activity type with id 1, then brings this form back to
            ' the front.
            Dim cActivityType As Act.Framework.Activities.ActivityType = HostApplication.ActFramework.Activities.GetActivityType(1)
            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode.New_Record, cActivityType, oEditStyle, Nothing, Nothing)


            Me.BringToFront()


        Catch ex As Exception
            LogError.Write(ex, "UiBtnFollowUp_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on Leave. Empty text becomes "0", which gives a zero duration. Other text is read as
    ''' whole minutes, and any number before an "h" is read as hours.
    ''' </summary>
    Private Sub cboDuration_KeyUp(sender As Object, e As EventArgs) Handles cboDuration.Leave

        ' For example, "1h 30" splits at the "h": 1 hour and 30 minutes give 1*60+30 = 90 minutes,
        ' shown as 01:30:00. "2h" alone becomes 120 minutes.
        Try
            If cboDuration.Text = "" Then
                cboDuration.Text = "0"
            End If
            Dim sMinutes As String = cboDuration.Text
            Dim nHours As Decimal = 0
            Dim nHourPos As Integer = sMinutes.IndexOf("h", StringComparison.OrdinalIgnoreCase)
            If nHourPos >= 0 Then
                nHours = Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(sMinutes.Substring(0, nHourPos)))
                sMinutes = Gallanex.Common.Utilities.Strings.StripNonNumeric(sMinutes.Substring(nHourPos))
                If sMinutes = "" Then sMinutes = "0"
            End If
            Dim nDuration As Decimal = Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(sMinutes)) + nHours * 60
            ' CInt rounds fractional minutes to whole minutes. The total and the displayed span
            ' are set together, and StartTime is unchanged.
            TotalTimeSpan = New TimeSpan(0, CInt(nDuration), 0)
            RunningTotalSpan = TotalTimeSpan

            UpdateDurationText()

        Catch ex As Exception
            LogError.Write(ex, "cboDurationValue_TextChanged")
        End Try
    End Sub
End Class
