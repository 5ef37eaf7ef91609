' Shows this process's memory use, lets the user choose how it is managed, and trims the process's
' memory on request. Loading the form reads each stored setting into the controls and attaches the
' shared graph control. A timer tick then samples the working set, updates the status label and
' redraws the graph. A reset runs RefreshMemory, which forces a garbage collection and a
' working-set trim only when the last sampled usage is above the stored floor, then re-arms the
' shared memory timer with the stored interval. Settings return to the store only through
' SaveSettings or the settings dialog, using the same text-to-number tables the loader reads.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Reflection
Imports Act.Framework
Imports Act.UI

Imports Gallanex.Common.Classes



Public Class frmAboutImpactMemoryUsage
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Public Shared tmrRefreshToolBar As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Shared across every instance of the form; RefreshMemory switches it off while it works and
    ''' back on with the stored AutoResetInterval, so the interval in effect is whatever the store
    ''' held at the last reset.
    ''' </summary>
    Public Shared tmrRefreshMemory As New System.Windows.Forms.Timer

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Memory

    ''' <summary>
    ''' Win32 call used by RefreshMemory; passing -1 for both sizes asks Windows to remove as many
    ''' pages as it can from the working set, which lowers the reported usage without freeing any
    ''' managed objects.
    ''' </summary>
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" Alias "SetProcessWorkingSetSize" (ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer

    ''' <summary>
    ''' Shared so one graph control outlives each form; Load creates a new one when the previous
    ''' form's closing disposed it along with that form's other child controls.
    ''' </summary>
    Public Shared MemoryTracker As New MemoryTracker

    ''' <summary>
    ''' Bytes; it is set from the first reading taken while it is still 0, so the figure the label
    ''' shows as Peak is that first reading.
    ''' </summary>
    Dim BaseLineMemoryUsage As Long = 0
    ''' <summary>
    ''' Bytes, set on every tick; RefreshMemory divides it by 1024 to compare kilobytes against
    ''' MemoryFloor.
    ''' </summary>
    Dim CurrentMemoryUsage As Long = 0
    Dim CurrentMemoryUsageString As String = "NA"

    Private AMM_urn_Menu As String = "act-ui://com.act/application/menu/tools/MemResetMenu"
    ''' <summary>
    ''' Passed to UpdateToolBarItem on every tick and after every reset.
    ''' </summary>
    Private AMM_urn_ToolBar As String = "act-ui://com.act/application/menu/tools/MemResetToolBar"

    Private _GraceDate As Date

    ''' <summary>
    ''' Keeps the host objects for later use, and builds a preferences store when the caller passes
    ''' none, so later GetValue and SetValue calls always have a target.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                  ByVal HostFramework As Act.Framework.ActFramework, _
                  ByVal Preferences As Gallanex.Common.Classes.Preferences_Memory)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' The fallback store is built from the user's documents folder, the workgroup path and the
        ' current database name, so HostFramework must not be Nothing when no preferences are
        ' passed.
        If Preferences Is Nothing Then
            Me.Preferences = New Gallanex.Common.Classes.Preferences_Memory( _
                System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Common.MemoryManagement\", _
                Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, _
                Me.HostFramework.CurrentDatabase.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: every control is filled from the store before the two CheckedChanged handlers
    ''' are attached at the end, so setting the initial check states does not run them, which is why
    ''' the Enabled states are set by hand here.
    ''' </summary>
    Private Sub frmMemoryReset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Speed
        Select Case Preferences.GetValue("ToolBarRefreshSpeed")
            ' The stored speed is the tick interval in milliseconds as text; a missing or unknown
            ' value falls to index 2, the same slot as 750.
            Case "20" : cboToolbarRefreshSpeed.SelectedIndex = 0
            Case "100" : cboToolbarRefreshSpeed.SelectedIndex = 1
            Case "750" : cboToolbarRefreshSpeed.SelectedIndex = 2
            Case "2000" : cboToolbarRefreshSpeed.SelectedIndex = 3
            Case Else : cboToolbarRefreshSpeed.SelectedIndex = 2
        End Select

        'Automatically Reset
        If Preferences.GetValue("AutoResetSwitch") = "TRUE" Then
            chkManageMemoryAutomatically.Checked = True
            cboTimer.Enabled = True
            cboFloor.Enabled = True
        Else
            chkManageMemoryAutomatically.Checked = False
            cboTimer.Enabled = False
            cboFloor.Enabled = False
        End If

        'Timer
        cboTimer.Items.AddRange(New Object() _
        {"5 seconds", "10 seconds", "30 seconds", _
        "1 minute", "5 minutes", "10 minutes", "30 minutes", _
        "1 hour", "2 hours", "4 hours"})
        ' The stored interval is in milliseconds; for example 300000 / 60000 = 5, shown as 5
        ' minutes. Any other value shows 1 minute, which is then written back as 60000 the next
        ' time the form saves.
        Select Case Preferences.GetValue("AutoResetInterval")
            Case 5000 : cboTimer.SelectedItem = "5 seconds"
            Case 10000 : cboTimer.SelectedItem = "10 seconds"
            Case 30000 : cboTimer.SelectedItem = "30 seconds"
            Case 60000 : cboTimer.SelectedItem = "1 minute"
            Case 300000 : cboTimer.SelectedItem = "5 minutes"
            Case 600000 : cboTimer.SelectedItem = "10 minutes"
            Case 1800000 : cboTimer.SelectedItem = "30 minutes"
            Case 3600000 : cboTimer.SelectedItem = "1 hour"
            Case 7200000 : cboTimer.SelectedItem = "2 hours"
            Case 14400000 : cboTimer.SelectedItem = "4 hours"
            Case Else '' Set reset to one minute
                cboTimer.SelectedItem = "1 minute"
        End Select

        'Memory Floor
        cboFloor.Items.AddRange(New Object() _
        {"20 MB", "25 MB", "30 MB", "35 MB", _
         "40 MB", "45 MB", "50 MB"})

        ' The floor is stored in kilobytes, so 30000 pairs with the 30 MB entry; RefreshMemory
        ' compares it with the working set divided by 1024. Unknown values show 50 MB.
        Select Case Preferences.GetValue("MemoryFloor")
            Case Is = 20000 : cboFloor.SelectedItem = "20 MB"
            Case Is = 25000 : cboFloor.SelectedItem = "25 MB"
            Case Is = 30000 : cboFloor.SelectedItem = "30 MB"
            Case Is = 35000 : cboFloor.SelectedItem = "35 MB"
            Case Is = 40000 : cboFloor.SelectedItem = "40 MB"
            Case Is = 45000 : cboFloor.SelectedItem = "45 MB"
            Case Is = 50000 : cboFloor.SelectedItem = "50 MB"
            Case Else : cboFloor.SelectedItem = "50 MB"
        End Select

        ' ToolBar Button Visible
        If Preferences.GetValue("ToolBarVisible") = "TRUE" Then
            chkToolbarVisible.CheckState = CheckState.Checked
            cboToolBarEvent.Enabled = True
            cboToolBarDisplayStyle.Enabled = True
        Else
            chkToolbarVisible.CheckState = CheckState.Unchecked
            cboToolBarEvent.Enabled = False
            cboToolBarDisplayStyle.Enabled = False
        End If

        'Toolbar Event
        cboToolBarEvent.Items.AddRange(New Object() _
        {"Open About Window", "Reset Memory"})
        ' Only the exact text ABOUT selects the About entry; anything else, including a missing
        ' value, shows Reset Memory.
        If Preferences.GetValue("ToolBarClickEvent") = "ABOUT" Then
            cboToolBarEvent.SelectedItem = "Open About Window"
        Else
            cboToolBarEvent.SelectedItem = "Reset Memory"
        End If

        'Toolbar Display Style
        cboToolBarDisplayStyle.Items.AddRange(New Object() _
        {"Image And Text", "Image Only", "Text Only"})
        ' The stored style is the item text itself, which SaveSettings writes back unchanged.
        cboToolBarDisplayStyle.SelectedItem = Preferences.GetValue("ToolBarDisplayStyle")

        ' Runs one tick straight away so the usage reading, baseline, label and graph are filled
        ' before the timer first fires.
        tmrRefresh_Tick(sender, e)

        Try
            'Add Memory Tracker Control
            If MemoryTracker Is Nothing OrElse MemoryTracker.IsDisposed Then
                MemoryTracker = New MemoryTracker
            End If
            PanelTracker.Controls.Add(MemoryTracker)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmMemoryReset_Load")
        End Try

        AddHandler chkManageMemoryAutomatically.CheckedChanged, AddressOf chkManageMemoryAutomatically_CheckedChanged
        AddHandler chkToolbarVisible.CheckedChanged, AddressOf chkToolbarVisible_CheckedChanged
        AddHandler cboToolbarRefreshSpeed.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs on each tick of the form's refresh timer, and directly from Load and after a reset. The
    ''' toolbar and display steps each have their own Try, so a failed toolbar update still lets the
    ''' label and graph refresh.
    ''' </summary>
    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick

        ' The reading is this process's own. RefreshMemory compares against it, so a reset
        ' decision uses the value from the latest tick.
        CurrentMemoryUsage = System.Diagnostics.Process.GetCurrentProcess().WorkingSet64

        'current memory tool bar
        Try
            Call UpdateToolBarItem(Me.AMM_urn_ToolBar)
        Catch ex As Exception
            'super tests sometimes throws an erros
        End Try

        'Current Memory bottom of window
        Try
            ' Bytes are divided by 1024 and grouped, e.g. 52,428,800 bytes gives 51,200 K. The
            ' current figure is read again here rather than taken from CurrentMemoryUsage, so it
            ' can differ slightly from the value RefreshMemory compares.
            lblMemoryUpdate.Text = "Peak: " + _
                                Format(BaseLineMemoryUsage / 1024, "###,###") + _
                                " K  -  Current: " + _
                                Format((System.Diagnostics.Process.GetCurrentProcess().WorkingSet64) / 1024, "###,###") + " K"

            'Set the BaseLineMemoryUsage as the 1st reading
            If BaseLineMemoryUsage = 0 Then
                ' Only the first successful pass sets the baseline, since it stays non-zero
                ' afterwards.
                BaseLineMemoryUsage = System.Diagnostics.Process.GetCurrentProcess().WorkingSet64
            End If

            ' The shared graph redraws on every tick; an error here is ignored just like a label
            ' error.
            MemoryTracker.RefreshGraph()

        Catch ex As Exception
            'super tests sometimes throws an erros
        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps the chosen speed text to the tick interval in milliseconds and stores it, so the next
    ''' Load selects the matching entry. Text outside the four names leaves the interval as it was,
    ''' but that interval is still saved.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToolbarRefreshSpeed.SelectedIndexChanged
        Select Case sender.text
            Case Is = "Real Time"
                tmrRefresh.Interval = 20
            Case Is = "Fast"
                tmrRefresh.Interval = 100
            Case Is = "Medium"
                tmrRefresh.Interval = 750
            Case Is = "Slow"
                tmrRefresh.Interval = 2000
        End Select

        Preferences.SetValue("ToolBarRefreshSpeed", tmrRefresh.Interval.ToString)

    End Sub

    ''' <summary>
    ''' Saves first, so the values are read from the controls before closing the form.
    ''' </summary>
    Private Sub UiButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton3.Click
        Call SaveSettings()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills a separate settings dialog from the store with the same tables the loader uses, and
    ''' only on OK writes the choices back and runs a reset so the new floor and interval take
    ''' effect at once. Unlike Load, an unknown interval or floor leaves that box with no selection,
    ''' and then no value is written for it.
    ''' </summary>
    Private Sub Settings(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmSettings
        ' Automatically reset memory
        frm.chkManageMemoryAutomatically.Checked = IIf(Preferences.GetValue("AutoResetSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)

        ' Reset the Timer
        frm.cboTimer.Items.AddRange(New Object() _
        {"5 seconds", "10 seconds", "30 seconds", _
        "1 minute", "5 minutes", "10 minutes", "30 minutes", _
        "1 hour", "2 hours", "4 hours"})

        Select Case Preferences.GetValue("AutoResetInterval")
            Case 5000 : frm.cboTimer.SelectedItem = "5 seconds"
            Case 10000 : frm.cboTimer.SelectedItem = "10 seconds"
            Case 30000 : frm.cboTimer.SelectedItem = "30 seconds"
            Case 60000 : frm.cboTimer.SelectedItem = "1 minute"
            Case 300000 : frm.cboTimer.SelectedItem = "5 minutes"
            Case 600000 : frm.cboTimer.SelectedItem = "10 minutes"
            Case 1800000 : frm.cboTimer.SelectedItem = "30 minutes"
            Case 3600000 : frm.cboTimer.SelectedItem = "1 hour"
            Case 7200000 : frm.cboTimer.SelectedItem = "2 hours"
            Case 14400000 : frm.cboTimer.SelectedItem = "4 hours"
        End Select

        ' Build Floor Options
        frm.cboFloor.Items.AddRange(New Object() _
        {"20 MB", "25 MB", "30 MB", "35 MB", _
         "40 MB", "45 MB", "50 MB"})

        Select Case Preferences.GetValue("MemoryFloor")
            Case Is = 20000 : frm.cboFloor.SelectedItem = "20 MB"
            Case Is = 25000 : frm.cboFloor.SelectedItem = "25 MB"
            Case Is = 30000 : frm.cboFloor.SelectedItem = "30 MB"
            Case Is = 35000 : frm.cboFloor.SelectedItem = "35 MB"
            Case Is = 40000 : frm.cboFloor.SelectedItem = "40 MB"
            Case Is = 45000 : frm.cboFloor.SelectedItem = "45 MB"
            Case Is = 50000 : frm.cboFloor.SelectedItem = "50 MB"
        End Select

        'ToolBar Button Visible
        frm.chkToolbarVisible.CheckState = IIf(Preferences.GetValue("ToolBarVisible") = "TRUE", CheckState.Checked, CheckState.Unchecked)

        'Toolbar Event
        frm.cboToolBarEvent.Items.AddRange(New Object() _
        {"Open About Window", "Reset Memory"})
        If Preferences.GetValue("ToolBarClickEvent") = "ABOUT" Then
            frm.cboToolBarEvent.SelectedItem = "Open About Window"
        Else
            frm.cboToolBarEvent.SelectedItem = "Reset Memory"
        End If

        'Toolbar Display Style
        frm.cboToolBarDisplayStyle.Items.AddRange(New Object() _
        {"Image And Text", "Image Only", "Text Only"})
        frm.cboToolBarDisplayStyle.SelectedItem = Preferences.GetValue("ToolBarDisplayStyle")

        'Show Dialog
        If frm.ShowDialog() = DialogResult.OK Then
            Preferences.SetValue("AutoResetSwitch", IIf(frm.chkManageMemoryAutomatically.Checked, "TRUE", "FALSE"))
            Select Case frm.cboTimer.SelectedItem
                Case "5 seconds" : Preferences.SetValue("AutoResetInterval", "5000")
                Case "10 seconds" : Preferences.SetValue("AutoResetInterval", "10000")
                Case "30 seconds" : Preferences.SetValue("AutoResetInterval", "30000")
                Case "1 minute" : Preferences.SetValue("AutoResetInterval", "60000")
                Case "5 minutes" : Preferences.SetValue("AutoResetInterval", "300000")
                Case "10 minutes" : Preferences.SetValue("AutoResetInterval", "600000")
                Case "30 minutes" : Preferences.SetValue("AutoResetInterval", "1800000")
                Case "1 hour" : Preferences.SetValue("AutoResetInterval", "3600000")
                Case "2 hours" : Preferences.SetValue("AutoResetInterval", "7200000")
                Case "4 hours" : Preferences.SetValue("AutoResetInterval", "14400000")
            End Select
            Select Case frm.cboFloor.SelectedItem
                Case "20 MB" : Preferences.SetValue("MemoryFloor", "20000")
                Case "25 MB" : Preferences.SetValue("MemoryFloor", "25000")
                Case "30 MB" : Preferences.SetValue("MemoryFloor", "30000")
                Case "35 MB" : Preferences.SetValue("MemoryFloor", "35000")
                Case "40 MB" : Preferences.SetValue("MemoryFloor", "40000")
                Case "45 MB" : Preferences.SetValue("MemoryFloor", "45000")
                Case "50 MB" : Preferences.SetValue("MemoryFloor", "50000")
            End Select

            'ToolBar Button Visible
            Preferences.SetValue("ToolBarVisible", IIf(frm.chkToolbarVisible.CheckState = CheckState.Checked, "TRUE", "FALSE"))

            'Toolbar Event
            Preferences.SetValue("ToolBarClickEvent", IIf(frm.cboToolBarEvent.SelectedItem = "Open About Window", "ABOUT", "RESET"))

            'Toolbar Display Style
            Preferences.SetValue("ToolBarDisplayStyle", frm.cboToolBarDisplayStyle.SelectedItem)

            ' The reset re-arms the shared memory timer with the interval just saved.
            Call UiBtnReset_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The three steps are kept apart, so a failed reset still updates the toolbar and the
    ''' on-screen figures.
    ''' </summary>
    Private Sub UiBtnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnReset.Click
        Try
            Call RefreshMemory()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnReset_Click")
        End Try

        ''Update Toolbar
        Try
            Call UpdateToolBarItem(Me.AMM_urn_ToolBar)
        Catch ex As Exception
            'Super test throws an error
        End Try

        ''Update Screen 
        Try
            Call tmrRefresh_Tick(sender, e)
        Catch ex As Exception
            'Super test an error
        End Try
    End Sub

    ''' <summary>
    ''' Saves the settings shown on the form to the preferences
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSettings()
        ' A single Try covers every write, so if a box has no selection its ToString throws, the
        ' settings after it are not written, and the empty Catch lets the caller go on to close
        ' the form.
        Try
            ''Master Switch
            Preferences.SetValue("MasterSwitch", IIf(chkMasterSwitch.Checked, "TRUE", "FALSE"))

            ' Automatically reset memory
            Preferences.SetValue("AutoResetSwitch", IIf(chkManageMemoryAutomatically.Checked, "TRUE", "FALSE"))
            ' Reset the Timer
            Select Case cboTimer.SelectedItem.ToString()
                ' Same milliseconds table the loader reads; both must change together when an
                ' entry is added, or a saved value will load as the default.
                Case "5 seconds" : Preferences.SetValue("AutoResetInterval", "5000")
                Case "10 seconds" : Preferences.SetValue("AutoResetInterval", "10000")
                Case "30 seconds" : Preferences.SetValue("AutoResetInterval", "30000")
                Case "1 minute" : Preferences.SetValue("AutoResetInterval", "60000")
                Case "5 minutes" : Preferences.SetValue("AutoResetInterval", "300000")
                Case "10 minutes" : Preferences.SetValue("AutoResetInterval", "600000")
                Case "30 minutes" : Preferences.SetValue("AutoResetInterval", "1800000")
                Case "1 hour" : Preferences.SetValue("AutoResetInterval", "3600000")
                Case "2 hours" : Preferences.SetValue("AutoResetInterval", "7200000")
                Case "4 hours" : Preferences.SetValue("AutoResetInterval", "14400000")
            End Select

            ' Floor 20 MB 25 MB 30 MB 35 MB 40 MB 45 MB 50 MB
            Select Case cboFloor.SelectedItem.ToString()
                ' Kilobyte values compared against the working set divided by 1024; for example 45
                ' MB is stored as 45000.
                Case "20 MB" : Preferences.SetValue("MemoryFloor", "20000")
                Case "25 MB" : Preferences.SetValue("MemoryFloor", "25000")
                Case "30 MB" : Preferences.SetValue("MemoryFloor", "30000")
                Case "35 MB" : Preferences.SetValue("MemoryFloor", "35000")
                Case "40 MB" : Preferences.SetValue("MemoryFloor", "40000")
                Case "45 MB" : Preferences.SetValue("MemoryFloor", "45000")
                Case "50 MB" : Preferences.SetValue("MemoryFloor", "50000")
            End Select

            'ToolBar Button Visible
            Preferences.SetValue("ToolBarVisible", IIf(chkToolbarVisible.CheckState = CheckState.Checked, "TRUE", "FALSE"))

            'Toolbar Event
            Preferences.SetValue("ToolBarClickEvent", IIf(cboToolBarEvent.SelectedItem = "Open About Window", "ABOUT", "RESET"))

            'Toolbar Display Style
            Preferences.SetValue("ToolBarDisplayStyle", cboToolBarDisplayStyle.SelectedItem)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Attached only after Load has set the initial state; the interval and floor boxes can be
    ''' edited only while automatic management is checked.
    ''' </summary>
    Private Sub chkManageMemoryAutomatically_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboTimer.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
        cboFloor.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
    End Sub

    ''' <summary>
    ''' Attached only after Load has set the initial state; the click-event and display-style boxes
    ''' can be edited only while the toolbar button is shown.
    ''' </summary>
    Private Sub chkToolbarVisible_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboToolBarEvent.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
        cboToolBarDisplayStyle.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
    End Sub

    ''' <summary>
    ''' Restores the default choices on screen only, and nothing is stored until the settings are
    ''' saved. Checking the boxes here runs the CheckedChanged handlers, so the dependent boxes
    ''' become enabled.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        chkManageMemoryAutomatically.CheckState = CheckState.Checked
        cboTimer.SelectedItem = "10 seconds"
        cboFloor.SelectedItem = "30 MB"
        chkToolbarVisible.CheckState = CheckState.Checked
        cboToolBarEvent.SelectedItem = "Open About Window"
    End Sub

    Private Sub UpdateToolBarItem(ByVal urn As String)

        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MMS:UpdateToolBarItem")
        End Try
    End Sub

    ''' <summary>
    ''' Trims only when the last sampled usage in kilobytes is above the floor: a reading of
    ''' 41,943,040 bytes gives 40,960 K, which is above a 30000 floor, so it collects; at the same
    ''' reading a 50000 floor skips the trim. The shared timer is switched off first and switched
    ''' back on afterwards with the stored interval.
    ''' </summary>
    Private Sub RefreshMemory()
        Try
            tmrRefreshMemory.Enabled = False
            ' If the stored floor is not numeric, CDbl throws after the timer was switched off, so
            ' the timer stays off until a later reset succeeds; the error is logged.
            If CurrentMemoryUsage / 1024 > CDbl(Preferences.GetValue("MemoryFloor")) Then
                ' Collecting and then waiting for pending finalizers makes sure objects released
                ' by finalizers are gone before the working set is trimmed.
                System.GC.Collect()

                'fixes the Working Set but not the Private Set
                'You do not want a common setting of SetProcessWorkingSetSize constant call to this routine
                'There are problems with this setting on 2K and XP.

                System.GC.WaitForPendingFinalizers()

                ' The trim call is made only on NT-based Windows; other platforms get the
                ' collection alone.
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                    SetProcessWorkingSetSize(System.Diagnostics.Process.GetCurrentProcess().Handle, -1, -1)
                End If
            End If
            tmrRefreshMemory.Enabled = True
            ' If the stored interval is not numeric, CInt throws after the timer was already
            ' re-enabled, so it keeps running at its previous interval.
            tmrRefreshMemory.Interval = CInt(Preferences.GetValue("AutoResetInterval"))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "WaitForPendingFinalizers")
        End Try

    End Sub

End Class
