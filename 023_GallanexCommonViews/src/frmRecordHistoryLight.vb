' Records a history entry against contacts, with a stopwatch-style timer for the entry's length,
' and can also edit an existing history. The constructors store the host objects and, when a
' history is given, copy its fields into the controls through PopulateHistory. The Load handler
' then restores the window geometry, fills the type, result, regarding and user lists, and may
' start the timer. Time is split between TotalTimeSpan, which holds time already counted, and
' StartTime, which marks when the current run began; each tick shows their sum, and presets or
' typed durations overwrite TotalTimeSpan. The OK button folds the current run into TotalTimeSpan,
' and AddHistoryToContact then writes a new history and deletes the one being edited.
Option Explicit On

Imports Act.UI.Core
Imports DevComponents.DotNetBar.Controls
Imports System.IO
Imports Act.UI
Imports System.Math

Public Class frmRecordHistoryLight

    ''' <summary>
    ''' Beginning of the current timing run. Timer1_Tick adds the time since this moment to
    ''' TotalTimeSpan, and stopping the timer or pressing OK folds it into TotalTimeSpan for good.
    ''' </summary>
    Private StartTime As DateTime
    Public LastTimeSpan As New TimeSpan
    ''' <summary>
    ''' Time already counted: earlier runs, a chosen preset, a typed duration or a stored history's
    ''' length. AddHistoryToContact uses it as the length of the new history.
    ''' </summary>
    Public TotalTimeSpan As New TimeSpan
    ''' <summary>
    ''' Value shown on screen, set to TotalTimeSpan plus the current run on each tick;
    ''' UpdateDurationText formats it.
    ''' </summary>
    Public RunningTotalSpan As New TimeSpan
    Public RunningTotalSpanRounded As New TimeSpan
    ''' <summary>
    ''' Rounding switch and step in minutes, read by SetTimerPreferences and applied only in
    ''' AddHistoryToContact.
    ''' </summary>
    Public lRoundUpTime As Boolean
    Public numRoundTime As Integer
    ''' <summary>
    ''' Warning thresholds in minutes for the background colour; a value of zero turns that
    ''' threshold off.
    ''' </summary>
    Public numThres1 As Integer
    Public numThres2 As Integer
    Public numThres3 As Integer
    ''' <summary>
    ''' Default colours, replaced in SetTimerPreferences by ARGB integers read from the preferences.
    ''' </summary>
    Public Thres1Color As Color = Color.White
    Public Thres2Color As Color = Color.LightYellow
    Public Thres3Color As Color = Color.Tomato

    ''' <summary>
    ''' Contacts the history is attached to. A constructor, PopulateHistory, the Load handler
    ''' (current contact) or the contact picker fills it.
    ''' </summary>
    Private WithEvents cContactList As Act.Framework.Contacts.ContactList
    Private WithEvents cOpportunityList As Act.Framework.Opportunities.OpportunityList
    Private HistoryType As Act.Framework.Histories.HistoryType
    Private regarding As String
    Private cCompanyList As Act.Framework.Companies.CompanyList
    Private cGroupList As Act.Framework.Groups.GroupList
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private History As Act.Framework.Histories.History

    Private lAddingNew As Boolean = False

    ''' <summary>
    ''' Delegates to the full constructor with an empty regarding text, so Load later takes the
    ''' regarding from the history or the pick list.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal HistoryType As Act.Framework.Histories.HistoryType, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal History As Act.Framework.Histories.History)
        MyClass.New(HostApplication, HostFramework, Preferences, HistoryType, cContactList, cOpportunityList, History, "")
    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal HistoryType As Act.Framework.Histories.HistoryType, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal History As Act.Framework.Histories.History, ByVal regarding As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        Me.HistoryType = HistoryType

        Me.cContactList = cContactList
        Me.cOpportunityList = cOpportunityList

        Me.History = History

        Me.regarding = regarding
        ' The regarding field is kept as well as the combo text because Load rebinds cboRegarding
        ' and then sets its text again from this field.
        cboRegarding.Text = Me.regarding
        cboRegarding.SelectedValue = Me.regarding

        ' For an existing history, the controls are filled and StartTime is set to now.
        ' Timer1_Tick is then called once by hand, so RunningTotalSpan equals the stored length
        ' and is shown without the timer running.
        If Not Me.History Is Nothing Then
            lAddingNew = False
            PopulateHistory()
            StartTime = Date.Now
            Timer1_Tick(Nothing, Nothing)
        Else
        End If

        ' Attached in code rather than with Handles so UiBtnPlay_Click and FormClosing can detach
        ' it. Attaching it after PopulateHistory keeps any index change caused by loading the
        ' stored duration from reaching it.
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged



        Try
            ' Only a new history takes the default preset. If selecting that item raises
            ' SelectedIndexChanged, the handler turns its text into TotalTimeSpan, and
            ' UpdateDurationText then redraws both displays.
            If Me.History Is Nothing AndAlso Not Me.Preferences.GetValue("AutoRunTimer.Default") = String.Empty Then
                cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Me.Preferences.GetValue("AutoRunTimer.Default"), Me.Preferences.GetValue("AutoRunTimer.Default"))
                UpdateDurationText()
            End If
        Catch ex As Exception

            ' When reading or applying the preference fails, the first duration entry is selected
            ' instead.
            cboDuration.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Writes RunningTotalSpan twice: as hh:mm:ss in txtDuration and in words in cboDuration. Only
    ''' the Hours, Minutes and Seconds parts are used, and seconds never appear in words. For
    ''' example, 1 h 5 min 30 s gives "01:05:30" and "1 hour 5 Minutes".
    ''' </summary>
    Private Sub UpdateDurationText()
        txtDuration.Text = RunningTotalSpan.Hours.ToString.PadLeft(2, "0") & ":" & RunningTotalSpan.Minutes.ToString.PadLeft(2, "0") & ":" & RunningTotalSpan.Seconds.ToString.PadLeft(2, "0")

        Dim tempText As String = ""

        ' Zero parts are left out, so 45 minutes gives " 45 Minutes" with a leading space, and a
        ' span under one minute leaves the combo text empty.
        If RunningTotalSpan.Hours > 0 Then
            If RunningTotalSpan.Hours = 1 Then
                tempText = tempText & "1 hour"
            Else
                tempText = tempText & RunningTotalSpan.Hours.ToString & " hours"
            End If
        End If
        If RunningTotalSpan.Minutes > 0 Then
            If RunningTotalSpan.Minutes = 1 Then
                tempText = tempText & " 1 Minute"
            Else
                tempText = tempText & " " & RunningTotalSpan.Minutes.ToString & " Minutes"
            End If
        End If


        cboDuration.Text = tempText

    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal HistoryType As Act.Framework.Histories.HistoryType, ByVal History As Act.Framework.Histories.History, ByVal sRegarding As String, ByVal sDetails As String)
        MyClass.New(HostApplication, HostFramework, Preferences, HistoryType, History)
        ' Setting the field, not just the combo, matters because Load prefers a non-empty
        ' regarding field over the history's own regarding.
        regarding = sRegarding
        cboRegarding.Text = regarding
        TextBox1.Text = sDetails

        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

        Try
            If Me.History Is Nothing AndAlso Not Me.Preferences.GetValue("AutoRunTimer.Default") = String.Empty Then
                cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Me.Preferences.GetValue("AutoRunTimer.Default"), Me.Preferences.GetValue("AutoRunTimer.Default"))
                UpdateDurationText()
            End If
        Catch ex As Exception

            cboDuration.SelectedIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Takes no contact or opportunity lists. When no history fills them, Load attaches the current
    ''' contact and its company.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal HistoryType As Act.Framework.Histories.HistoryType, ByVal History As Act.Framework.Histories.History)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        Me.HistoryType = HistoryType

        Me.History = History

        ' Same sequence as in the full constructor: fill from the history, mark the start, then
        ' draw the stored length once.
        If Not Me.History Is Nothing Then
            lAddingNew = False
            PopulateHistory()
            StartTime = Date.Now
            Timer1_Tick(Nothing, Nothing)
        Else
        End If

        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

        Try
            If Me.History Is Nothing AndAlso Not Me.Preferences.GetValue("AutoRunTimer.Default") = String.Empty Then
                cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Me.Preferences.GetValue("AutoRunTimer.Default"), Me.Preferences.GetValue("AutoRunTimer.Default"))
                UpdateDurationText()
            End If
        Catch ex As Exception
            cboDuration.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Copies an existing history into the list fields and controls. It runs from a constructor
    ''' before Load, so Load's later rebinding of the type, result and regarding lists can replace
    ''' what is set here. Any exception is logged and leaves the form partly filled.
    ''' </summary>
    Private Sub PopulateHistory()
        Try

            ' The history's own links are taken over so the replacement history written by
            ' AddHistoryToContact keeps the same contacts, companies, groups and opportunities.
            cContactList = History.ContactList
            cCompanyList = History.CompanyList
            cGroupList = History.GroupList
            cOpportunityList = History.OpportunityList


            txtAttachments.Text = AttachedToText(cContactList)
            CalcboDate.Value = History.StartTime

            ' Looks for the type entry whose history types include the stored history type id.
            For Each UITypeitem As Gallanex.Common.Classes.Objects.ObjectNamed In cboTypes.Items
                If Not UITypeitem.Value Is Nothing Then

                    Dim hts() As Act.Framework.Histories.HistoryType = HostFramework.Histories.GetHistoryTypes(UITypeitem.Value)
                    For ii As Integer = 0 To hts.Length - 1


                        If hts(ii).HistoryTypeId = History.HistoryTypeID Then

                            cboTypes.SelectedItem.Value = UITypeitem
                            cboTypes.Enabled = True
                            Exit For

                        Else
                        End If
                    Next
                End If
            Next

            For Each ht As Act.Framework.Histories.HistoryType In cboResults.Items
                If ht.Name = History.HistoryType.Name Then


                    cboResults.SelectedItem.Value = ht
                    cboResults.Enabled = True
                    Exit For
                Else
                End If
            Next

            ' When no result entry matched, the result combo is unbound and holds only the stored
            ' history type, so that type is the one written back.
            If Not cboResults.Enabled Then
                cboResults.DataSource = Nothing
                cboResults.Items.Add(History.HistoryType)
                cboResults.SelectedIndex = 0
            End If


            If Not cContactList Is Nothing Then
                txtAttachments.Text = AttachedToText(cContactList)
            End If


            CalcboDate.Value = History.StartTime
            CalcboTime.Value = History.StartTime
            ' Stored length taken from end minus start, so the timer continues from it; for
            ' example, 10:00 to 10:45 gives 45 minutes.
            TotalTimeSpan = History.EndTime - History.StartTime
            cboDuration.Text = History.Duration

            ' Replaces the contact text written into txtAttachments above, so that box ends up
            ' showing the attachment's display name.
            txtAttachments.Text = History.AttachmentDisplayName
            txtAssociated.Text = History.AssociationSummary

            For Each UIUseritem As Act.Framework.ActivityAvailUsers.AvailUser In cboUsers.Items
                If UIUseritem.Key = History.ManageUserID Then
                    cboUsers.SelectedItem.Value = UIUseritem
                    Exit For
                End If
            Next

            cboRegarding.Text = History.Regarding

            TextBox1.Text = History.Details
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateHistory")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the constructor and works in two stages, each with its own error logging: first
    ''' restore the window geometry, then fill the pick lists and set up the timer.
    ''' </summary>
    Private Sub frmHistoryTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Geometry is restored only when an X position was saved. Size always comes from the
            ' saved width and height, but the location is used only if some current screen
            ' contains that point; otherwise the default location stays.
            If Not Preferences.GetValue("Frm." & Me.Name & ".X") = String.Empty Then
                Me.Size = New System.Drawing.Size(Preferences.GetValue("Frm." & Me.Name & ".Width"), Preferences.GetValue("Frm." & Me.Name & ".Height"))

                Dim tmpLocation As New Point(Preferences.GetValue("Frm." & Me.Name & ".X"), Preferences.GetValue("Frm." & Me.Name & ".Y"))


                For Each scrn As Screen In Screen.AllScreens
                    If scrn.Bounds.Contains(tmpLocation) Then
                        Me.Location = tmpLocation
                        Exit For
                    End If
                Next
                ' SaveSettings writes "TRUE" or "FALSE" here.
                If Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmHistoryTimer_Load")
        End Try

        Try

            ' With no contact list, the current contact is attached. Its company is looked up by
            ' the first contact's CompanyID; the company list and associated text are set only
            ' when that lookup finds a company.
            If cContactList Is Nothing Then
                cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                txtAttachedContacts.Text = AttachedToText(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                Dim cCompany As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, cContactList(0).CompanyID)
                If Not cCompany Is Nothing Then
                    cCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)
                    txtAssociated.Text = HostApplication.ApplicationState.CurrentContact.Company
                End If
            Else
                txtAttachedContacts.Text = AttachedToText(cContactList)
            End If


            ' The type list is bound here, and index 1 is the fallback. It is then replaced by the
            ' entry matching the given history type's activity type name, or by the index saved
            ' when OK last succeeded.
            cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)

            'Set Index to call
            cboTypes.SelectedIndex = 1
            'Set Index to Histoy Type

            Try
                ' The index is found by counting items; if no name matches, the fallback stays
                ' selected.
                If Not Me.HistoryType Is Nothing Then
                    Dim iTypeIndex As Integer = 0
                    For Each UITypeitem As Janus.Windows.EditControls.UIComboBoxItem In cboTypes.Items
                        If UITypeitem.Value.Name = Me.HistoryType.ActivityTypeName Then
                            cboTypes.SelectedIndex = iTypeIndex
                            Exit For
                        End If
                        iTypeIndex = iTypeIndex + 1
                    Next

                Else
                    ' The saved preference string is converted to an index. An empty or
                    ' out-of-range value throws, is logged, and leaves the fallback in place.
                    cboTypes.SelectedIndex = Me.Preferences.GetValue("Types.SelectedIndex")
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "HistoryType")
            End Try
            cboResults.DisplayMember = "Name"

            ' Results are the history types of the selected activity type. The first one is
            ' selected, then replaced by the one whose name matches the given history type.
            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(cboTypes.SelectedItem.Value)
            cboResults.SelectedIndex = 0
            If Not Me.HistoryType Is Nothing Then
                Dim iResultIndex As Integer = 0
                For Each UIResultitem As Janus.Windows.EditControls.UIComboBoxItem In cboResults.Items
                    If UIResultitem.Value.Name = Me.HistoryType.Name Then
                        cboResults.SelectedIndex = iResultIndex
                        Exit For
                    End If
                    iResultIndex = iResultIndex + 1
                Next
            End If

            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(cboTypes.SelectedItem.Value).Items
            ' Regarding precedence: a new history, or a non-empty constructor regarding, uses the
            ' regarding field; otherwise the stored history's regarding. For example, editing with
            ' regarding "" shows History.Regarding.
            cboRegarding.Text = If(History Is Nothing OrElse Not String.IsNullOrEmpty(regarding), regarding, History.Regarding)

            ' Load runs after the constructor, so these are set only when no existing history
            ' has set the date and time.
            If History Is Nothing Then
                CalcboDate.Value = Now.Date
                CalcboTime.Value = Now
            End If


            ''''''''''''''''''''''''''''''''''''''''''''''
            'User picklist
            ''''''''''''''''''''''''''''''''''''''''''''''
            cboUsers.DataSource = HostFramework.Activities.GetAvailUsers
            ' Selects the user whose key equals the current user's own contact record id.
            For Each UIUseritem As Janus.Windows.EditControls.UIComboBoxItem In cboUsers.Items
                If CType(UIUseritem.Value.Key, Guid) = HostFramework.Contacts.GetMyRecord.ID Then
                    cboUsers.SelectedItem = UIUseritem

                    Exit For
                End If
            Next

            ''''''''''''''''''''''''''''''''''''''''''''''
            'User Info
            ''''''''''''''''''''''''''''''''''''''''''''''
            If Not cOpportunityList Is Nothing Then
                ' When opportunities are linked, the first one's name replaces both the associated
                ' text and the regarding text set above.
                txtAssociated.Text = cOpportunityList(0).Name
                cboRegarding.Text = cOpportunityList(0).Name
            End If
            ' StartTime marks the form load unless a preset or start resets
            ' StartTime.
            StartTime = Now

            ' One tick per second, matching the seconds shown in hh:mm:ss.
            Timer1.Interval = 1000

            ' UiBtnPlay and UiBtnStop share one handler: UiBtnPlay is the one visible while
            ' running, and UiBtnStop the one visible while stopped. Reset and the duration combo
            ' are disabled during a run so TotalTimeSpan cannot change under the timer.
            If Preferences.GetValue("AutoRunTimer.StartOnOpen") = "TRUE" Then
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

            ' Loads the thresholds and colours before the first tick can colour the form.
            SetTimerPreferences()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "HistoryType")
        End Try
        ' Attached last so that the index changes made during Load do not rebind the result and
        ' regarding lists.
        AddHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Geometry is also saved whenever the form raises Validating, not only on closing.
    ''' </summary>
    Private Sub frmDisposed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Detaches the handlers added in code so that no late selection changes reach them, then saves
    ''' the geometry.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        RemoveHandler cboTypes.SelectedIndexChanged, AddressOf cboTypes_SelectedIndexChanged
        RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

        RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        SaveSettings()

    End Sub
    ''' <summary>
    ''' In the normal state the form's own bounds are stored. In any other state, minimized
    ''' included, the bounds of the screen holding the form are stored with Maximized "TRUE".
    ''' </summary>
    Public Sub SaveSettings()
        Try
            If Me.WindowState = FormWindowState.Normal Then

                Preferences.SetValue("Frm." & Me.Name & ".X", Me.Location.X.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Y", Me.Location.Y.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Width", Me.Size.Width.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Height", Me.Size.Height.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "FALSE")

            Else
                Preferences.SetValue("Frm." & Me.Name & ".X", Screen.FromControl(Me).Bounds.Location.X.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Y", Screen.FromControl(Me).Bounds.Location.Y.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Width", Screen.FromControl(Me).Bounds.Size.Width.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Height", Screen.FromControl(Me).Bounds.Size.Height.ToString)
                Preferences.SetValue("Frm." & Me.Name & ".Maximized", "TRUE")
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveSettings")
        End Try

    End Sub
    ''' <summary>
    ''' Reads the timer options. An empty value leaves the field as it was: zero for the numbers,
    ''' the defaults for the colours. A non-numeric value throws and is logged, and the values after
    ''' it are not read.
    ''' </summary>
    Private Sub SetTimerPreferences()
        Try
            If Preferences.GetValue("AutoRunTimer.RoundUp") = "TRUE" Then
                lRoundUpTime = True
            Else
                lRoundUpTime = False
            End If


            If Not Preferences.GetValue("RoundTimer") = String.Empty Then
                numRoundTime = Preferences.GetValue("RoundTimer")
            End If


            If Not Preferences.GetValue("Thres1Time") = String.Empty Then
                numThres1 = Preferences.GetValue("Thres1Time")
            End If

            If Not Preferences.GetValue("Thres2Time") = String.Empty Then
                numThres2 = Preferences.GetValue("Thres2Time")
            End If

            If Not Preferences.GetValue("Thres3Time") = String.Empty Then
                numThres3 = Preferences.GetValue("Thres3Time")
            End If

            If Not Preferences.GetValue("Thres1Color") = String.Empty Then
                ' Colours are stored as ARGB integers and converted back with FromArgb.
                Thres1Color = Color.FromArgb(Preferences.GetValue("Thres1Color"))
            End If

            If Not Preferences.GetValue("Thres2Color") = String.Empty Then
                Thres2Color = Color.FromArgb(Preferences.GetValue("Thres2Color"))
            End If

            If Not Preferences.GetValue("Thres3Color") = String.Empty Then
                Thres3Color = Color.FromArgb(Preferences.GetValue("Thres3Color"))
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetPreferences")
        End Try


    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments by the constructors to draw the stored length
    ''' once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Any exception here is ignored and not logged.
        Try
            ' Example: TotalTimeSpan 10 min with StartTime 90 s ago gives 11 min 30 s, shown as
            ' "00:11:30" and " 11 Minutes".
            Dim dif As TimeSpan = Date.Now.Subtract(StartTime)

            RunningTotalSpan = TotalTimeSpan.Add(dif)


            UpdateDurationText()

            ' Swapping between two greys on each tick makes the duration box blink while the timer
            ' runs.
            If txtDuration.BackGroundColor = Color.WhiteSmoke Then
                txtDuration.BackGroundColor = Color.FromArgb(235, 235, 235)
            Else
                txtDuration.BackGroundColor = Color.WhiteSmoke
            End If
            'apply color
            Dim appliedColor As Color = Color.White

            ' Thresholds are checked in the order 1, 2, 3, so the last one reached wins. With 15,
            ' 30 and 60 at 45 minutes, the colour is Thres2Color; below every threshold it stays
            ' white.
            If Not numThres1 = 0 Then
                If numThres1 <= RunningTotalSpan.TotalMinutes Then
                    appliedColor = Thres1Color
                End If
            End If

            If Not numThres2 = 0 Then
                If numThres2 <= RunningTotalSpan.TotalMinutes Then
                    appliedColor = Thres2Color
                End If
            End If

            If Not numThres3 = 0 Then
                If numThres3 <= RunningTotalSpan.TotalMinutes Then
                    appliedColor = Thres3Color
                End If
            End If

            ' BackColor is assigned only when it changes, so the form is not repainted with the
            ' same colour every second.
            If Not appliedColor.ToArgb = Me.BackColor.ToArgb Then
                Me.BackColor = appliedColor
            End If



        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new history from the controls and returns True on success, or False after logging
    ''' any exception. An edited history is never changed in place: a new one is written and only
    ''' then is the old one deleted, so a failure before the delete keeps the original.
    ''' </summary>
    Public Function AddHistoryToContact() As Boolean
        Try

            Dim sRegarding As String = String.Empty
            Dim sDetails As String = String.Empty
            Dim sFileName As String = String.Empty
            Dim sAttachment As String = String.Empty

            sRegarding = cboRegarding.Text
            sDetails = TextBox1.Text

            sAttachment = txtAttachments.Text
            sFileName = ""
            ' The attachment name is the text after the last backslash; a path with no backslash
            ' gives an empty name.
            If Not txtAttachments.Text.LastIndexOf("\") = -1 Then
                sFileName = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)
            End If


            Dim objAttachment As Act.Framework.SupplementalFiles.Attachment = Nothing
            'create
            If IO.File.Exists(sAttachment) Then
                objAttachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.History, sAttachment, sFileName, False)
            End If


            ' Rounds up to the next multiple of numRoundTime minutes. Example: 23.2 minutes with a
            ' step of 15 gives Ceiling(1.547) = 2, so 30 minutes; exactly 30 stays 30.
            If lRoundUpTime Then
                If Not numRoundTime = 0 Then
                    Dim dDouble As Double = TotalTimeSpan.TotalMinutes
                    dDouble = Math.Ceiling(dDouble / numRoundTime) * numRoundTime
                    TotalTimeSpan = New TimeSpan(0, 0, dDouble, 0, 0)

                End If
            End If

            ' The start combines the date part of the date picker with the time of day of the time
            ' picker; the end adds TotalTimeSpan to it.
            Dim historyStart As DateTime = CalcboDate.Value.Date.AddMilliseconds(CalcboTime.Value.TimeOfDay.TotalMilliseconds)
            Dim endTime As DateTime = historyStart.AddMilliseconds(TotalTimeSpan.TotalMilliseconds)

            Dim ahistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContactList, Guid.Empty, cboResults.SelectedItem.Value, False, historyStart, endTime, sRegarding, sDetails, objAttachment)
            ahistory.OpportunityList = cOpportunityList
            ahistory.CompanyList = cCompanyList
            ahistory.Update()

            ' The old history is deleted only after the new one has been updated.
            If Not History Is Nothing Then
                HostFramework.Histories.DeleteHistory(History)

            End If
            Return True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddHistoryToContact")
            Return False

        End Try


    End Function


    ''' <summary>
    ''' Stops the timer and clears the counted time to zero. The stopped-state button is shown, and
    ''' Reset stays disabled until the next stop.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        Try

            Timer1.Stop()
            LastTimeSpan = Nothing
            TotalTimeSpan = Nothing

            txtDuration.Text = "00:00:00"
            cboDuration.Text = " "

            UiBtnPlay.Visible = False
            UiBtnStop.Visible = True
            UiBtnReset.Enabled = False
            cboDuration.Enabled = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnReset_Click")
        End Try
    End Sub

    Private Sub UiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attached at the end of Load. Rebinds the result and regarding lists for the newly chosen
    ''' activity type and selects the first result.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            cboResults.DataSource = HostFramework.Histories.GetHistoryTypes(cboTypes.SelectedItem.Value)
            cboResults.SelectedIndex = 0

            cboRegarding.DataSource = HostFramework.Activities.GetRegardingPicklist(cboTypes.SelectedValue).Items

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboTypes_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The chosen path goes into txtAttachments, where AddHistoryToContact reads it and attaches
    ''' the file if it still exists.
    ''' </summary>
    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim ofiledialog As New OpenFileDialog

        ofiledialog.DefaultExt = "*.*"
        ofiledialog.InitialDirectory = Application.StartupPath
        ofiledialog.Filter = "All Files| *.*"
        ofiledialog.Title = "Attachment"
        If ofiledialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtAttachments.Text = ofiledialog.FileName
        End If

    End Sub

    ''' <summary>
    ''' Builds "Last, First [Company]" for each contact, joined by "; ". Contacts (A, B, company C)
    ''' and (D, E, no company) give "A, B [C]; D, E". The comma is always added, so a contact with
    ''' neither name gives ", ". A Nothing list gives an empty string, and an exception returns the
    ''' text built so far.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String
        Dim sReturn As String = String.Empty
        Try
            If Not cContactList Is Nothing Then
                For Each colcontact As Act.Framework.Contacts.Contact In cContactList
                    If Not sReturn = String.Empty Then
                        sReturn = sReturn & "; "
                    End If
                    If Not colcontact.LastName = Nothing Then
                        sReturn = sReturn & colcontact.LastName.ToString.Trim
                    End If
                    sReturn = sReturn & ", "
                    If Not colcontact.FirstName = Nothing Then
                        sReturn = sReturn & colcontact.FirstName.ToString.Trim
                    End If
                    If Not colcontact.Company = Nothing Then
                        sReturn = sReturn & " [" & colcontact.Company.ToString.Trim & "]"
                    Else

                    End If
                Next
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachedToText")
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' Shows the settings dialog modally, then reloads the timer options and reapplies the default
    ''' preset, which may reset the counted time.
    ''' </summary>
    Private Sub UiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSettings.Click
        Try
            Dim frmdialog As New Gallanex.Common.Views.frmHistoryTimerSettings(HostApplication, HostFramework, Preferences)
            frmdialog.ShowDialog(Me)
            frmdialog.Dispose()

            SetTimerPreferences()


            cboDuration.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Preferences.GetValue("AutoRunTimer.Default"), Preferences.GetValue("AutoRunTimer.Default"))
            UpdateDurationText()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnSettings_Click")
        End Try
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        ' AddHistoryToContact reads TotalTimeSpan, so a running timer's time since StartTime must
        ' be added before it is called.
        If Timer1.Enabled Then
            TotalTimeSpan = TotalTimeSpan.Add(Date.Now.Subtract(StartTime))
        End If

        ' The type index is saved and the form closed only on success, so a failed save leaves the
        ' form open with its data.
        If AddHistoryToContact() Then
            Preferences.SetValue("Types.SelectedIndex", cboTypes.SelectedIndex)
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the timer. Stopping folds the current run into TotalTimeSpan and makes the duration
    ''' editable again. Starting sets a new StartTime and detaches the duration handler, so that if
    ''' the per-tick text written to cboDuration changes its selection, the handler cannot reset the
    ''' counted time.
    ''' </summary>
    Private Sub UiBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnPlay.Click, UiBtnStop.Click
        Try
            txtDuration.BackGroundColor = Color.WhiteSmoke

            If Timer1.Enabled Then

                Timer1.Stop()
                UiBtnPlay.Visible = False
                UiBtnStop.Visible = True
                AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
                ' Example: 10 minutes counted plus a 5-minute run gives 15 minutes.
                TotalTimeSpan = TotalTimeSpan.Add(Date.Now.Subtract(StartTime))
                UiBtnReset.Enabled = True
                cboDuration.Enabled = True
            Else
                StartTime = Date.Now
                Timer1.Start()
                UiBtnPlay.Visible = True
                UiBtnStop.Visible = False
                RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
                cboDuration.Enabled = False
                UiBtnReset.Enabled = False

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnPlay_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the chosen preset text into TotalTimeSpan and sets StartTime to now, so a running
    ''' count restarts from the preset. The count is cleared first, so if the conversion below
    ''' throws, it stays zero and the error is logged.
    ''' </summary>
    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            LastTimeSpan = Nothing
            TotalTimeSpan = Nothing

            Select Case sender.text
                Case "5 Min", "5 Minutes"
                    TotalTimeSpan = New TimeSpan(0, 5, 0)
                Case "10 Min", "10 Minutes"
                    TotalTimeSpan = New TimeSpan(0, 10, 0)
                Case "15 Min", "15 Minutes"
                    TotalTimeSpan = New TimeSpan(0, 15, 0)
                Case "20 Min", "20 Minutes"
                    TotalTimeSpan = New TimeSpan(0, 20, 0)
                Case "30 Min", "30 Minutes"
                    TotalTimeSpan = New TimeSpan(0, 30, 0)
                Case "45 Min", "45 Minutes"
                    TotalTimeSpan = New TimeSpan(0, 45, 0)
                Case "1 Hr", "1 Hour"
                    TotalTimeSpan = New TimeSpan(1, 0, 0)
                Case "1 Hr 30 Min"
                    TotalTimeSpan = New TimeSpan(1, 30, 0)
                Case "2 Hr", "2 Hours"
                    TotalTimeSpan = New TimeSpan(2, 0, 0)
                Case "2 Hr 30 Min"
                    TotalTimeSpan = New TimeSpan(2, 30, 0)
                Case "3 Hr", "3 Hours"
                    TotalTimeSpan = New TimeSpan(3, 0, 0)
                Case "3 Hr 30 Min"
                    TotalTimeSpan = New TimeSpan(3, 30, 0)
                Case "4 Hr", "4 Hours"
                    TotalTimeSpan = New TimeSpan(4, 0, 0)
                Case "4 Hr 30 Min"
                    TotalTimeSpan = New TimeSpan(4, 30, 0)
                Case Else
                    ' Any other text is taken as whole minutes from its numeric characters; for
                    ' example, "90" gives 90 minutes.
                    TotalTimeSpan = New TimeSpan(0, CDec(Utilities.Strings.StripNonNumeric(sender.text)), 0)

            End Select

            StartTime = Date.Now
            RunningTotalSpan = TotalTimeSpan

            UpdateDurationText()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboDurationValue_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the contact picker over all contacts, sorted by last name and then first name, with
    ''' the current list preselected. OK replaces cContactList, and the text is refreshed in either
    ''' case.
    ''' </summary>
    Private Sub txtAttachedTo_ButtonClick()
        Try


            Dim con As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim firstcondition As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim sortCriterias As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(con, System.ComponentModel.ListSortDirection.Ascending), New Act.Shared.Collections.SortCriteria(firstcondition, System.ComponentModel.ListSortDirection.Ascending)}

            Dim cdlg As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, Me.HostFramework.Contacts.GetContacts(sortCriterias), Me.cContactList)
            cdlg.SelectedContactRequired = True

            If cdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                cContactList = cdlg.SelectedContacts
            End If
            txtAttachedContacts.Text = AttachedToText(cContactList)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtContact_ButtonClick")
        End Try
    End Sub

    Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
        txtAttachedTo_ButtonClick()
    End Sub

    Private Sub UiBtnFollowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFollowUp.Click
        Try

            Dim Menu As Gallanex.Common.Classes.Activities.EditStyle
            ' Ctrl+Alt held while clicking asks for the all-fields edit style; otherwise Menu
            ' keeps its default enum value.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                Menu = Gallanex.Common.Classes.Activities.EditStyle.AllFields
            End If

            ' The follow-up is always created with activity type id 1, and this form is brought
            ' back to the front afterwards.
            Dim ActivityType As Act.Framework.Activities.ActivityType = HostApplication.ActFramework.Activities.GetActivityType(1)

            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Add, ActivityType, Menu, Nothing, Nothing)
            Me.BringToFront()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnFollowUp_Click")

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the duration combo loses focus. Empty text counts as "0", and the typed duration
    ''' replaces both the counted and shown time.
    ''' </summary>
    Private Sub cboDuration_KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDuration.Leave
        Try
            If cboDuration.Text = "" Then
                cboDuration.Text = "0"
            End If
            Dim dtime As Decimal = DurationTextToMinutes(cboDuration.Text)
            TotalTimeSpan = New TimeSpan(0, dtime, 0)
            RunningTotalSpan = TotalTimeSpan

            UpdateDurationText()


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboDurationValue_TextChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Finds the first number followed by optional spaces and "h" (any case) and takes it as hours.
    ''' Minutes come from the numeric characters after that match. Without a match, the numeric
    ''' characters of the whole text are taken as minutes. Example: "2h" gives 2 × 60 + 0 = 120.
    ''' </summary>
    Private Function DurationTextToMinutes(ByVal text As String) As Decimal
        Dim hourMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(text, "(\d+)\s*h", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not hourMatch.Success Then
            Return Utilities.Strings.StripNonNumeric(text)
        End If
        Dim rest As String = Utilities.Strings.StripNonNumeric(text.Substring(hourMatch.Index + hourMatch.Length))
        Dim minutes As Decimal = 0
        ' No digits after the hours part means zero extra minutes.
        If Not rest = String.Empty Then
            minutes = rest
        End If
        Return CDec(hourMatch.Groups(1).Value) * 60 + minutes
    End Function


End Class
