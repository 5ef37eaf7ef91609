Imports Gallanex.Common.Utilities
Imports Microsoft.Win32.TaskScheduler

''' <summary>
''' The schedule of an automation (a report, notification, campaign or alert): when it runs (daily at
''' a time, every n days) and as which ACT! user. SaveTask registers it with the Windows task
''' scheduler as a task that starts the scheduler helper in Plugins with the automation's type, the
''' database, the (encrypted) user and password and the automation's ID, the same arguments the
''' campaign editor gives it.
''' No folder holds this control; usrReportOptions and frmCampaignEditor use it.
''' </summary>
Public Class usrTaskScheduleOptions
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly chkEnabled As New CheckBox With {.Text = "Run on a schedule", .AutoSize = True, .Location = New Point(6, 6)}
    Private ReadOnly lblTime As New Label With {.Text = "Start at", .AutoSize = True, .Location = New Point(6, 36)}
    Private ReadOnly dtpStart As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "yyyy-MM-dd HH:mm", .Location = New Point(90, 32), .Width = 160}
    Private ReadOnly lblDays As New Label With {.Text = "Every (days)", .AutoSize = True, .Location = New Point(6, 66)}
    Private ReadOnly numDays As New NumericUpDown With {.Minimum = 1, .Maximum = 365, .Value = 1, .Location = New Point(90, 62), .Width = 60}
    Private ReadOnly lblUser As New Label With {.Text = "ACT! user", .AutoSize = True, .Location = New Point(6, 96)}
    Private ReadOnly txtUser As New TextBox With {.Location = New Point(90, 92), .Width = 160}
    Private ReadOnly lblPassword As New Label With {.Text = "Password", .AutoSize = True, .Location = New Point(6, 126)}
    Private ReadOnly txtPassword As New TextBox With {.Location = New Point(90, 122), .Width = 160, .UseSystemPasswordChar = True}

    Private _automationType As GallanexEnumorators.AutomationType = GallanexEnumorators.AutomationType.Unknown
    Private _automationID As String = ""
    Private _reportEmail As usrReportEmail

    Public Sub New()
        dtpStart.Value = Now.Date.AddDays(1).AddHours(2)
        Controls.AddRange(New Control() {chkEnabled, lblTime, dtpStart, lblDays, numDays, lblUser, txtUser, lblPassword, txtPassword})
    End Sub

    ''' <summary>The ACT! database the automation runs on.</summary>
    Public Property CurrentDatabase As String = ""
    ''' <summary>The database file (.pad) the scheduled run opens.</summary>
    Public Property PadFile As String = ""
    ''' <summary>The name of the scheduled task.</summary>
    Public Property TaskName As String = ""

    ''' <summary>True when the automation is to run on the schedule.</summary>
    Public Property ScheduleEnabled As Boolean
        Get
            Return chkEnabled.Checked
        End Get
        Set(value As Boolean)
            chkEnabled.Checked = value
        End Set
    End Property

    Public Property StartTime As DateTime
        Get
            Return dtpStart.Value
        End Get
        Set(value As DateTime)
            dtpStart.Value = value
        End Set
    End Property

    Public Property DaysInterval As Integer
        Get
            Return CInt(numDays.Value)
        End Get
        Set(value As Integer)
            numDays.Value = Math.Max(1, Math.Min(365, value))
        End Set
    End Property

    ''' <summary>The ACT! user the scheduled run logs on as, encrypted.</summary>
    Public ReadOnly Property usr As String
        Get
            Return Security.Encrypt(txtUser.Text)
        End Get
    End Property

    ''' <summary>That user's password, encrypted.</summary>
    Public ReadOnly Property psw As String
        Get
            Return Security.Encrypt(txtPassword.Text)
        End Get
    End Property

    ''' <summary>Shows the schedule of a notification, campaign or automation (its row of the automation table).</summary>
    Public Sub LoadNotification(ByVal row As DataRow, ByVal padFile As String, ByVal currentDatabase As String, ByVal automationType As GallanexEnumorators.AutomationType)
        Me.PadFile = padFile
        Me.CurrentDatabase = currentDatabase
        _automationType = automationType
        _automationID = If(row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains("ID"), "", row("ID").ToString())
        Dim name As String = If(row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains("Action_Name"), _automationID, row("Action_Name").ToString())
        TaskName = TypeLabel(automationType) & name & " (" & currentDatabase & ")"
        LoadTask()
    End Sub

    ''' <summary>Shows the schedule of a report.</summary>
    Public Sub LoadReport(ByVal report As Gallanex.ReportDesigner.XtraReportACT, ByVal padFile As String, ByVal automationType As GallanexEnumorators.AutomationType)
        Me.PadFile = padFile
        _automationType = automationType
        If report IsNot Nothing Then
            Me.CurrentDatabase = report.CurrentDatabase
            _automationID = report.ReportPath
            TaskName = TypeLabel(automationType) & IO.Path.GetFileNameWithoutExtension(report.ReportPath) & " (" & report.CurrentDatabase & ")"
        End If
        LoadTask()
    End Sub

    ''' <summary>The e-mail settings the scheduled report is sent with.</summary>
    Public Sub LoadReportEmail(ByVal reportEmail As usrReportEmail)
        _reportEmail = reportEmail
    End Sub

    ''' <summary>
    ''' Registers (or replaces) the task when the schedule is on, removes it when it is off.
    ''' </summary>
    Public Sub SaveTask()
        If String.IsNullOrEmpty(TaskName) Then Return
        Try
            Using ts As New TaskService()
                If Not ScheduleEnabled Then
                    If ts.FindTask(TaskName, False) IsNot Nothing Then ts.RootFolder.DeleteTask(TaskName, False)
                    Return
                End If
                Dim td As TaskDefinition = ts.NewTask()
                td.RegistrationInfo.Description = "Run on " & CurrentDatabase
                Dim tr As New DailyTrigger()
                tr.DaysInterval = CShort(DaysInterval)
                tr.StartBoundary = StartTime
                tr.Enabled = True
                td.Triggers.Add(tr)
                Dim ea As New ExecAction()
                ea.Path = IO.Path.Combine(Application.StartupPath, "Plugins", "Gallanex.UI.MathScheduler.exe")
                ea.Arguments = """" & TypeArgument(_automationType) & """ """ & PadFile & """ """ & usr & """ """ & psw & """ """ & _automationID & """"
                ea.WorkingDirectory = IO.Path.Combine(Application.StartupPath, "Plugins")
                td.Actions.Add(ea)
                ts.RootFolder.RegisterTaskDefinition(TaskName, td)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "usrTaskScheduleOptions.SaveTask")
        End Try
    End Sub

    ''' <summary>Shows the start and interval of the task already registered under TaskName, if any.</summary>
    Private Sub LoadTask()
        Try
            Using ts As New TaskService()
                Dim t As Task = ts.FindTask(TaskName, False)
                chkEnabled.Checked = t IsNot Nothing
                If t IsNot Nothing AndAlso t.Definition.Triggers.Count > 0 Then
                    Dim tr As DailyTrigger = TryCast(t.Definition.Triggers(0), DailyTrigger)
                    If tr IsNot Nothing Then
                        StartTime = tr.StartBoundary
                        DaysInterval = tr.DaysInterval
                    End If
                End If
            End Using
        Catch ex As Exception
            ' No task scheduler here (or no access to it): the control keeps its defaults.
            chkEnabled.Checked = False
        End Try
    End Sub

    Private Shared Function TypeLabel(ByVal automationType As GallanexEnumorators.AutomationType) As String
        Select Case automationType
            Case GallanexEnumorators.AutomationType.Report : Return GallanexEnumorators.AutomationTypeReport
            Case GallanexEnumorators.AutomationType.Notification : Return GallanexEnumorators.AutomationTypeNotification
            Case GallanexEnumorators.AutomationType.Campaign : Return GallanexEnumorators.AutomationTypeCampaign
            Case GallanexEnumorators.AutomationType.Alert : Return GallanexEnumorators.AutomationTypeAlert
            Case Else : Return GallanexEnumorators.AutomationTypeAuto
        End Select
    End Function

    Private Shared Function TypeArgument(ByVal automationType As GallanexEnumorators.AutomationType) As String
        Select Case automationType
            Case GallanexEnumorators.AutomationType.Campaign : Return "Campaign=True"
            Case GallanexEnumorators.AutomationType.Notification : Return "Notification=True"
            Case GallanexEnumorators.AutomationType.Report : Return "Report=True"
            Case GallanexEnumorators.AutomationType.Alert : Return "Alert=True"
            Case Else : Return "Automation=True"
        End Select
    End Function
End Class
