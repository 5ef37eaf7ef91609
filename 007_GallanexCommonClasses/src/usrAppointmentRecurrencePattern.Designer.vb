#Region "Imports"


Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI


#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrAppointmentRecurrencePattern
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAppointmentRecurrencePattern))
    Me.grbRecurrenceRange = New Janus.Windows.EditControls.UIGroupBox
    Me.numOccurrences = New Janus.Windows.GridEX.EditControls.NumericEditBox
    Me.rdbNoEndDate = New Janus.Windows.EditControls.UIRadioButton
    Me.jccRecurrenceStartDate = New Janus.Windows.CalendarCombo.CalendarCombo
    Me.label3 = New System.Windows.Forms.Label
    Me.rdbOccurrences = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbPatternEndDate = New Janus.Windows.EditControls.UIRadioButton
    Me.jccRecurrenceEndDate = New Janus.Windows.CalendarCombo.CalendarCombo
    Me.label10 = New System.Windows.Forms.Label
    Me.grbPattern = New Janus.Windows.EditControls.UIGroupBox
    Me.grbWeeklyPattern = New Janus.Windows.EditControls.UIGroupBox
    Me.numWeeklyInterval = New System.Windows.Forms.NumericUpDown
    Me.chkMonday = New Janus.Windows.EditControls.UICheckBox
    Me.chkTuesday = New Janus.Windows.EditControls.UICheckBox
    Me.chkWednesday = New Janus.Windows.EditControls.UICheckBox
    Me.chkSunday = New Janus.Windows.EditControls.UICheckBox
    Me.chkThursday = New Janus.Windows.EditControls.UICheckBox
    Me.chkSaturday = New Janus.Windows.EditControls.UICheckBox
    Me.chkFriday = New Janus.Windows.EditControls.UICheckBox
    Me.label4 = New System.Windows.Forms.Label
    Me.label9 = New System.Windows.Forms.Label
    Me.grbDailyPattern = New Janus.Windows.EditControls.UIGroupBox
    Me.numDailyInterval = New System.Windows.Forms.NumericUpDown
    Me.rdbDailyInterval = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbWeekDay = New Janus.Windows.EditControls.UIRadioButton
    Me.lbleveryDays = New System.Windows.Forms.Label
    Me.rdbWeekendDay = New Janus.Windows.EditControls.UIRadioButton
    Me.grbYearlyPattern = New Janus.Windows.EditControls.UIGroupBox
    Me.cboYearlyDayOfMonth = New Janus.Windows.EditControls.UIComboBox
    Me.numYearlyInterval = New System.Windows.Forms.NumericUpDown
    Me.Label5 = New System.Windows.Forms.Label
    Me.cboYearlyOccurrence = New Janus.Windows.EditControls.UIComboBox
    Me.Label6 = New System.Windows.Forms.Label
    Me.rdbMonthOfYear = New Janus.Windows.EditControls.UIRadioButton
    Me.cboYearlyDayOfWeek = New Janus.Windows.EditControls.UIComboBox
    Me.rdbYearNth = New Janus.Windows.EditControls.UIRadioButton
    Me.cboMonthOfYear = New Janus.Windows.EditControls.UIComboBox
    Me.cboMonthOfYearNth = New Janus.Windows.EditControls.UIComboBox
    Me.label14 = New System.Windows.Forms.Label
    Me.grbMonthlyPattern = New Janus.Windows.EditControls.UIGroupBox
    Me.cboDayOfMonth = New Janus.Windows.EditControls.UIComboBox
    Me.numMonthlyInterval = New System.Windows.Forms.NumericUpDown
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.cboMonthlyDayWeek = New Janus.Windows.EditControls.UIComboBox
    Me.cboMonthlyOccurrence = New Janus.Windows.EditControls.UIComboBox
    Me.rdbDayOfMonth = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbMonthNth = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbOnce = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbWeekly = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbDaily = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbMonthly = New Janus.Windows.EditControls.UIRadioButton
    Me.rdbYearly = New Janus.Windows.EditControls.UIRadioButton
    Me.grbOncePattern = New Janus.Windows.EditControls.UIGroupBox
    Me.lblOnce = New System.Windows.Forms.Label
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    CType(Me.grbRecurrenceRange, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbRecurrenceRange.SuspendLayout()
    CType(Me.grbPattern, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbPattern.SuspendLayout()
    CType(Me.grbWeeklyPattern, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbWeeklyPattern.SuspendLayout()
    CType(Me.numWeeklyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grbDailyPattern, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbDailyPattern.SuspendLayout()
    CType(Me.numDailyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grbYearlyPattern, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbYearlyPattern.SuspendLayout()
    CType(Me.numYearlyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grbMonthlyPattern, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbMonthlyPattern.SuspendLayout()
    CType(Me.numMonthlyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grbOncePattern, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbOncePattern.SuspendLayout()
    Me.SuspendLayout()
    '
    'grbRecurrenceRange
    '
    Me.grbRecurrenceRange.BackColor = System.Drawing.Color.Transparent
    Me.grbRecurrenceRange.Controls.Add(Me.numOccurrences)
    Me.grbRecurrenceRange.Controls.Add(Me.rdbNoEndDate)
    Me.grbRecurrenceRange.Controls.Add(Me.jccRecurrenceStartDate)
    Me.grbRecurrenceRange.Controls.Add(Me.label3)
    Me.grbRecurrenceRange.Controls.Add(Me.rdbOccurrences)
    Me.grbRecurrenceRange.Controls.Add(Me.rdbPatternEndDate)
    Me.grbRecurrenceRange.Controls.Add(Me.jccRecurrenceEndDate)
    Me.grbRecurrenceRange.Controls.Add(Me.label10)
    Me.grbRecurrenceRange.Location = New System.Drawing.Point(3, 141)
    Me.grbRecurrenceRange.Name = "grbRecurrenceRange"
    Me.grbRecurrenceRange.Size = New System.Drawing.Size(468, 78)
    Me.grbRecurrenceRange.TabIndex = 16
    Me.grbRecurrenceRange.Text = "Range of Recurrence"
    Me.grbRecurrenceRange.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'numOccurrences
    '
    Me.numOccurrences.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.numOccurrences.Location = New System.Drawing.Point(84, 47)
    Me.numOccurrences.Name = "numOccurrences"
    Me.numOccurrences.Size = New System.Drawing.Size(32, 20)
    Me.numOccurrences.TabIndex = 2
    Me.numOccurrences.Text = "10"
    Me.numOccurrences.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numOccurrences.Value = 10
    Me.numOccurrences.ValueType = Janus.Windows.GridEX.NumericEditValueType.Int32
    Me.numOccurrences.Visible = False
    Me.numOccurrences.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    '
    'rdbNoEndDate
    '
    Me.rdbNoEndDate.BackColor = System.Drawing.Color.Transparent
    Me.rdbNoEndDate.Checked = True
    Me.rdbNoEndDate.Location = New System.Drawing.Point(208, 22)
    Me.rdbNoEndDate.Name = "rdbNoEndDate"
    Me.rdbNoEndDate.Size = New System.Drawing.Size(88, 16)
    Me.rdbNoEndDate.TabIndex = 2
    Me.rdbNoEndDate.TabStop = True
    Me.rdbNoEndDate.Text = "No end date"
    '
    'jccRecurrenceStartDate
    '
    Me.jccRecurrenceStartDate.DropDownCalendar.FirstMonth = New Date(2006, 3, 1, 0, 0, 0, 0)
    Me.jccRecurrenceStartDate.DropDownCalendar.Name = ""
    Me.jccRecurrenceStartDate.DropDownCalendar.Visible = False
    Me.jccRecurrenceStartDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    Me.jccRecurrenceStartDate.Location = New System.Drawing.Point(44, 20)
    Me.jccRecurrenceStartDate.Name = "jccRecurrenceStartDate"
    Me.jccRecurrenceStartDate.Size = New System.Drawing.Size(120, 20)
    Me.jccRecurrenceStartDate.TabIndex = 3
    Me.jccRecurrenceStartDate.Value = New Date(2004, 2, 15, 0, 0, 0, 0)
    Me.jccRecurrenceStartDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    '
    'label3
    '
    Me.label3.AutoSize = True
    Me.label3.BackColor = System.Drawing.Color.Transparent
    Me.label3.Location = New System.Drawing.Point(8, 24)
    Me.label3.Name = "label3"
    Me.label3.Size = New System.Drawing.Size(32, 13)
    Me.label3.TabIndex = 1
    Me.label3.Text = "Start:"
    '
    'rdbOccurrences
    '
    Me.rdbOccurrences.BackColor = System.Drawing.Color.Transparent
    Me.rdbOccurrences.Location = New System.Drawing.Point(12, 50)
    Me.rdbOccurrences.Name = "rdbOccurrences"
    Me.rdbOccurrences.Size = New System.Drawing.Size(72, 16)
    Me.rdbOccurrences.TabIndex = 2
    Me.rdbOccurrences.Text = "End after:"
    Me.rdbOccurrences.Visible = False
    '
    'rdbPatternEndDate
    '
    Me.rdbPatternEndDate.BackColor = System.Drawing.Color.Transparent
    Me.rdbPatternEndDate.Location = New System.Drawing.Point(208, 47)
    Me.rdbPatternEndDate.Name = "rdbPatternEndDate"
    Me.rdbPatternEndDate.Size = New System.Drawing.Size(72, 16)
    Me.rdbPatternEndDate.TabIndex = 2
    Me.rdbPatternEndDate.Text = "End date:"
    '
    'jccRecurrenceEndDate
    '
    Me.jccRecurrenceEndDate.DropDownCalendar.FirstMonth = New Date(2006, 3, 1, 0, 0, 0, 0)
    Me.jccRecurrenceEndDate.DropDownCalendar.Name = ""
    Me.jccRecurrenceEndDate.DropDownCalendar.Visible = False
    Me.jccRecurrenceEndDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    Me.jccRecurrenceEndDate.Enabled = False
    Me.jccRecurrenceEndDate.Location = New System.Drawing.Point(286, 44)
    Me.jccRecurrenceEndDate.Name = "jccRecurrenceEndDate"
    Me.jccRecurrenceEndDate.Size = New System.Drawing.Size(120, 20)
    Me.jccRecurrenceEndDate.TabIndex = 0
    Me.jccRecurrenceEndDate.Value = New Date(2004, 2, 15, 0, 0, 0, 0)
    Me.jccRecurrenceEndDate.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    '
    'label10
    '
    Me.label10.AutoSize = True
    Me.label10.BackColor = System.Drawing.Color.Transparent
    Me.label10.Location = New System.Drawing.Point(124, 51)
    Me.label10.Name = "label10"
    Me.label10.Size = New System.Drawing.Size(66, 13)
    Me.label10.TabIndex = 4
    Me.label10.Text = "occurrences"
    Me.label10.Visible = False
    '
    'grbPattern
    '
    Me.grbPattern.BackColor = System.Drawing.Color.Transparent
    Me.grbPattern.Controls.Add(Me.grbYearlyPattern)
    Me.grbPattern.Controls.Add(Me.grbMonthlyPattern)
    Me.grbPattern.Controls.Add(Me.grbWeeklyPattern)
    Me.grbPattern.Controls.Add(Me.grbDailyPattern)
    Me.grbPattern.Controls.Add(Me.rdbOnce)
    Me.grbPattern.Controls.Add(Me.rdbWeekly)
    Me.grbPattern.Controls.Add(Me.rdbDaily)
    Me.grbPattern.Controls.Add(Me.rdbMonthly)
    Me.grbPattern.Controls.Add(Me.rdbYearly)
    Me.grbPattern.Controls.Add(Me.grbOncePattern)
    Me.grbPattern.Location = New System.Drawing.Point(3, 0)
    Me.grbPattern.Name = "grbPattern"
    Me.grbPattern.Size = New System.Drawing.Size(468, 134)
    Me.grbPattern.TabIndex = 0
    Me.grbPattern.Text = "Recurrence Pattern"
    Me.grbPattern.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'grbWeeklyPattern
    '
    Me.grbWeeklyPattern.BackColor = System.Drawing.Color.Transparent
    Me.grbWeeklyPattern.Controls.Add(Me.numWeeklyInterval)
    Me.grbWeeklyPattern.Controls.Add(Me.chkMonday)
    Me.grbWeeklyPattern.Controls.Add(Me.chkTuesday)
    Me.grbWeeklyPattern.Controls.Add(Me.chkWednesday)
    Me.grbWeeklyPattern.Controls.Add(Me.chkSunday)
    Me.grbWeeklyPattern.Controls.Add(Me.chkThursday)
    Me.grbWeeklyPattern.Controls.Add(Me.chkSaturday)
    Me.grbWeeklyPattern.Controls.Add(Me.chkFriday)
    Me.grbWeeklyPattern.Controls.Add(Me.label4)
    Me.grbWeeklyPattern.Controls.Add(Me.label9)
    Me.grbWeeklyPattern.Location = New System.Drawing.Point(90, 20)
    Me.grbWeeklyPattern.Name = "grbWeeklyPattern"
    Me.grbWeeklyPattern.Size = New System.Drawing.Size(364, 103)
    Me.grbWeeklyPattern.TabIndex = 0
    Me.grbWeeklyPattern.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'numWeeklyInterval
    '
    Me.numWeeklyInterval.Location = New System.Drawing.Point(60, 16)
    Me.numWeeklyInterval.Maximum = New Decimal(New Integer() {900, 0, 0, 0})
    Me.numWeeklyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.numWeeklyInterval.Name = "numWeeklyInterval"
    Me.numWeeklyInterval.Size = New System.Drawing.Size(47, 20)
    Me.numWeeklyInterval.TabIndex = 20
    Me.numWeeklyInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'chkMonday
    '
    Me.chkMonday.BackColor = System.Drawing.Color.Transparent
    Me.chkMonday.Location = New System.Drawing.Point(20, 50)
    Me.chkMonday.Name = "chkMonday"
    Me.chkMonday.Size = New System.Drawing.Size(64, 16)
    Me.chkMonday.TabIndex = 3
    Me.chkMonday.Text = "Monday"
    '
    'chkTuesday
    '
    Me.chkTuesday.BackColor = System.Drawing.Color.Transparent
    Me.chkTuesday.Location = New System.Drawing.Point(102, 50)
    Me.chkTuesday.Name = "chkTuesday"
    Me.chkTuesday.Size = New System.Drawing.Size(64, 16)
    Me.chkTuesday.TabIndex = 3
    Me.chkTuesday.Text = "Tuesday"
    '
    'chkWednesday
    '
    Me.chkWednesday.BackColor = System.Drawing.Color.Transparent
    Me.chkWednesday.Location = New System.Drawing.Point(184, 50)
    Me.chkWednesday.Name = "chkWednesday"
    Me.chkWednesday.Size = New System.Drawing.Size(80, 16)
    Me.chkWednesday.TabIndex = 3
    Me.chkWednesday.Text = "Wednesday"
    '
    'chkSunday
    '
    Me.chkSunday.BackColor = System.Drawing.Color.Transparent
    Me.chkSunday.Location = New System.Drawing.Point(184, 75)
    Me.chkSunday.Name = "chkSunday"
    Me.chkSunday.Size = New System.Drawing.Size(64, 16)
    Me.chkSunday.TabIndex = 3
    Me.chkSunday.Text = "Sunday"
    '
    'chkThursday
    '
    Me.chkThursday.BackColor = System.Drawing.Color.Transparent
    Me.chkThursday.Location = New System.Drawing.Point(279, 50)
    Me.chkThursday.Name = "chkThursday"
    Me.chkThursday.Size = New System.Drawing.Size(72, 16)
    Me.chkThursday.TabIndex = 3
    Me.chkThursday.Text = "Thursday"
    '
    'chkSaturday
    '
    Me.chkSaturday.BackColor = System.Drawing.Color.Transparent
    Me.chkSaturday.Location = New System.Drawing.Point(102, 75)
    Me.chkSaturday.Name = "chkSaturday"
    Me.chkSaturday.Size = New System.Drawing.Size(68, 16)
    Me.chkSaturday.TabIndex = 3
    Me.chkSaturday.Text = "Saturday"
    '
    'chkFriday
    '
    Me.chkFriday.BackColor = System.Drawing.Color.Transparent
    Me.chkFriday.Location = New System.Drawing.Point(20, 75)
    Me.chkFriday.Name = "chkFriday"
    Me.chkFriday.Size = New System.Drawing.Size(56, 16)
    Me.chkFriday.TabIndex = 3
    Me.chkFriday.Text = "Friday"
    '
    'label4
    '
    Me.label4.AutoSize = True
    Me.label4.BackColor = System.Drawing.Color.Transparent
    Me.label4.Location = New System.Drawing.Point(8, 20)
    Me.label4.Name = "label4"
    Me.label4.Size = New System.Drawing.Size(34, 13)
    Me.label4.TabIndex = 4
    Me.label4.Text = "Every"
    '
    'label9
    '
    Me.label9.AutoSize = True
    Me.label9.BackColor = System.Drawing.Color.Transparent
    Me.label9.Location = New System.Drawing.Point(120, 20)
    Me.label9.Name = "label9"
    Me.label9.Size = New System.Drawing.Size(56, 13)
    Me.label9.TabIndex = 4
    Me.label9.Text = "weeks on:"
    '
    'grbDailyPattern
    '
    Me.grbDailyPattern.Controls.Add(Me.numDailyInterval)
    Me.grbDailyPattern.Controls.Add(Me.rdbDailyInterval)
    Me.grbDailyPattern.Controls.Add(Me.rdbWeekDay)
    Me.grbDailyPattern.Controls.Add(Me.lbleveryDays)
    Me.grbDailyPattern.Controls.Add(Me.rdbWeekendDay)
    Me.grbDailyPattern.Location = New System.Drawing.Point(90, 20)
    Me.grbDailyPattern.Name = "grbDailyPattern"
    Me.grbDailyPattern.Size = New System.Drawing.Size(364, 103)
    Me.grbDailyPattern.TabIndex = 3
    Me.grbDailyPattern.Visible = False
    Me.grbDailyPattern.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'numDailyInterval
    '
    Me.numDailyInterval.Location = New System.Drawing.Point(60, 16)
    Me.numDailyInterval.Maximum = New Decimal(New Integer() {900, 0, 0, 0})
    Me.numDailyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.numDailyInterval.Name = "numDailyInterval"
    Me.numDailyInterval.Size = New System.Drawing.Size(47, 20)
    Me.numDailyInterval.TabIndex = 19
    Me.numDailyInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'rdbDailyInterval
    '
    Me.rdbDailyInterval.Checked = True
    Me.rdbDailyInterval.Location = New System.Drawing.Point(10, 20)
    Me.rdbDailyInterval.Name = "rdbDailyInterval"
    Me.rdbDailyInterval.Size = New System.Drawing.Size(48, 16)
    Me.rdbDailyInterval.TabIndex = 1
    Me.rdbDailyInterval.TabStop = True
    Me.rdbDailyInterval.Text = "Every"
    '
    'rdbWeekDay
    '
    Me.rdbWeekDay.Location = New System.Drawing.Point(10, 50)
    Me.rdbWeekDay.Name = "rdbWeekDay"
    Me.rdbWeekDay.Size = New System.Drawing.Size(100, 16)
    Me.rdbWeekDay.TabIndex = 1
    Me.rdbWeekDay.Text = "Every weekday"
    '
    'lbleveryDays
    '
    Me.lbleveryDays.AutoSize = True
    Me.lbleveryDays.Location = New System.Drawing.Point(120, 20)
    Me.lbleveryDays.Name = "lbleveryDays"
    Me.lbleveryDays.Size = New System.Drawing.Size(35, 13)
    Me.lbleveryDays.TabIndex = 4
    Me.lbleveryDays.Text = "day(s)"
    '
    'rdbWeekendDay
    '
    Me.rdbWeekendDay.Location = New System.Drawing.Point(10, 75)
    Me.rdbWeekendDay.Name = "rdbWeekendDay"
    Me.rdbWeekendDay.Size = New System.Drawing.Size(124, 16)
    Me.rdbWeekendDay.TabIndex = 1
    Me.rdbWeekendDay.Text = "Every weekend day"
    '
    'grbYearlyPattern
    '
    Me.grbYearlyPattern.Controls.Add(Me.cboYearlyDayOfMonth)
    Me.grbYearlyPattern.Controls.Add(Me.numYearlyInterval)
    Me.grbYearlyPattern.Controls.Add(Me.Label5)
    Me.grbYearlyPattern.Controls.Add(Me.cboYearlyOccurrence)
    Me.grbYearlyPattern.Controls.Add(Me.Label6)
    Me.grbYearlyPattern.Controls.Add(Me.rdbMonthOfYear)
    Me.grbYearlyPattern.Controls.Add(Me.cboYearlyDayOfWeek)
    Me.grbYearlyPattern.Controls.Add(Me.rdbYearNth)
    Me.grbYearlyPattern.Controls.Add(Me.cboMonthOfYear)
    Me.grbYearlyPattern.Controls.Add(Me.cboMonthOfYearNth)
    Me.grbYearlyPattern.Controls.Add(Me.label14)
    Me.grbYearlyPattern.Location = New System.Drawing.Point(90, 20)
    Me.grbYearlyPattern.Name = "grbYearlyPattern"
    Me.grbYearlyPattern.Size = New System.Drawing.Size(364, 103)
    Me.grbYearlyPattern.TabIndex = 1
    Me.grbYearlyPattern.Visible = False
    Me.grbYearlyPattern.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'cboYearlyDayOfMonth
    '
    Me.cboYearlyDayOfMonth.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboYearlyDayOfMonth.Location = New System.Drawing.Point(167, 46)
    Me.cboYearlyDayOfMonth.Name = "cboYearlyDayOfMonth"
    Me.cboYearlyDayOfMonth.Size = New System.Drawing.Size(73, 20)
    Me.cboYearlyDayOfMonth.TabIndex = 25
    Me.cboYearlyDayOfMonth.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'numYearlyInterval
    '
    Me.numYearlyInterval.Location = New System.Drawing.Point(60, 16)
    Me.numYearlyInterval.Maximum = New Decimal(New Integer() {900, 0, 0, 0})
    Me.numYearlyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.numYearlyInterval.Name = "numYearlyInterval"
    Me.numYearlyInterval.Size = New System.Drawing.Size(47, 20)
    Me.numYearlyInterval.TabIndex = 26
    Me.numYearlyInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Location = New System.Drawing.Point(8, 20)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(34, 13)
    Me.Label5.TabIndex = 25
    Me.Label5.Text = "Every"
    '
    'cboYearlyOccurrence
    '
    Me.cboYearlyOccurrence.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboYearlyOccurrence.Enabled = False
    Me.cboYearlyOccurrence.Location = New System.Drawing.Point(60, 73)
    Me.cboYearlyOccurrence.Name = "cboYearlyOccurrence"
    Me.cboYearlyOccurrence.Size = New System.Drawing.Size(75, 20)
    Me.cboYearlyOccurrence.TabIndex = 5
    Me.cboYearlyOccurrence.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Location = New System.Drawing.Point(120, 20)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(50, 13)
    Me.Label6.TabIndex = 24
    Me.Label6.Text = "years on:"
    '
    'rdbMonthOfYear
    '
    Me.rdbMonthOfYear.Checked = True
    Me.rdbMonthOfYear.Location = New System.Drawing.Point(10, 50)
    Me.rdbMonthOfYear.Name = "rdbMonthOfYear"
    Me.rdbMonthOfYear.Size = New System.Drawing.Size(48, 16)
    Me.rdbMonthOfYear.TabIndex = 1
    Me.rdbMonthOfYear.TabStop = True
    Me.rdbMonthOfYear.Text = "Every"
    '
    'cboYearlyDayOfWeek
    '
    Me.cboYearlyDayOfWeek.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboYearlyDayOfWeek.Enabled = False
    Me.cboYearlyDayOfWeek.Location = New System.Drawing.Point(140, 73)
    Me.cboYearlyDayOfWeek.Name = "cboYearlyDayOfWeek"
    Me.cboYearlyDayOfWeek.Size = New System.Drawing.Size(100, 20)
    Me.cboYearlyDayOfWeek.TabIndex = 5
    Me.cboYearlyDayOfWeek.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'rdbYearNth
    '
    Me.rdbYearNth.Location = New System.Drawing.Point(10, 75)
    Me.rdbYearNth.Name = "rdbYearNth"
    Me.rdbYearNth.Size = New System.Drawing.Size(44, 16)
    Me.rdbYearNth.TabIndex = 1
    Me.rdbYearNth.Text = "The"
    '
    'cboMonthOfYear
    '
    Me.cboMonthOfYear.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboMonthOfYear.Location = New System.Drawing.Point(60, 47)
    Me.cboMonthOfYear.Name = "cboMonthOfYear"
    Me.cboMonthOfYear.Size = New System.Drawing.Size(100, 20)
    Me.cboMonthOfYear.TabIndex = 5
    Me.cboMonthOfYear.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'cboMonthOfYearNth
    '
    Me.cboMonthOfYearNth.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboMonthOfYearNth.Enabled = False
    Me.cboMonthOfYearNth.Location = New System.Drawing.Point(256, 73)
    Me.cboMonthOfYearNth.Name = "cboMonthOfYearNth"
    Me.cboMonthOfYearNth.Size = New System.Drawing.Size(100, 20)
    Me.cboMonthOfYearNth.TabIndex = 5
    Me.cboMonthOfYearNth.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'label14
    '
    Me.label14.AutoSize = True
    Me.label14.Location = New System.Drawing.Point(240, 77)
    Me.label14.Name = "label14"
    Me.label14.Size = New System.Drawing.Size(16, 13)
    Me.label14.TabIndex = 6
    Me.label14.Text = "of"
    '
    'grbMonthlyPattern
    '
    Me.grbMonthlyPattern.Controls.Add(Me.cboDayOfMonth)
    Me.grbMonthlyPattern.Controls.Add(Me.numMonthlyInterval)
    Me.grbMonthlyPattern.Controls.Add(Me.Label1)
    Me.grbMonthlyPattern.Controls.Add(Me.Label2)
    Me.grbMonthlyPattern.Controls.Add(Me.cboMonthlyDayWeek)
    Me.grbMonthlyPattern.Controls.Add(Me.cboMonthlyOccurrence)
    Me.grbMonthlyPattern.Controls.Add(Me.rdbDayOfMonth)
    Me.grbMonthlyPattern.Controls.Add(Me.rdbMonthNth)
    Me.grbMonthlyPattern.Location = New System.Drawing.Point(90, 20)
    Me.grbMonthlyPattern.Name = "grbMonthlyPattern"
    Me.grbMonthlyPattern.Size = New System.Drawing.Size(364, 103)
    Me.grbMonthlyPattern.TabIndex = 2
    Me.grbMonthlyPattern.Visible = False
    Me.grbMonthlyPattern.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'cboDayOfMonth
    '
    Me.cboDayOfMonth.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboDayOfMonth.Enabled = False
    Me.cboDayOfMonth.Location = New System.Drawing.Point(60, 47)
    Me.cboDayOfMonth.Name = "cboDayOfMonth"
    Me.cboDayOfMonth.Size = New System.Drawing.Size(75, 20)
    Me.cboDayOfMonth.TabIndex = 24
    Me.cboDayOfMonth.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'numMonthlyInterval
    '
    Me.numMonthlyInterval.Location = New System.Drawing.Point(60, 16)
    Me.numMonthlyInterval.Maximum = New Decimal(New Integer() {900, 0, 0, 0})
    Me.numMonthlyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.numMonthlyInterval.Name = "numMonthlyInterval"
    Me.numMonthlyInterval.Size = New System.Drawing.Size(47, 20)
    Me.numMonthlyInterval.TabIndex = 23
    Me.numMonthlyInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Location = New System.Drawing.Point(8, 20)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(34, 13)
    Me.Label1.TabIndex = 22
    Me.Label1.Text = "Every"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Location = New System.Drawing.Point(120, 20)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(59, 13)
    Me.Label2.TabIndex = 21
    Me.Label2.Text = "months on:"
    '
    'cboMonthlyDayWeek
    '
    Me.cboMonthlyDayWeek.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboMonthlyDayWeek.Enabled = False
    Me.cboMonthlyDayWeek.Location = New System.Drawing.Point(140, 73)
    Me.cboMonthlyDayWeek.Name = "cboMonthlyDayWeek"
    Me.cboMonthlyDayWeek.Size = New System.Drawing.Size(100, 20)
    Me.cboMonthlyDayWeek.TabIndex = 5
    Me.cboMonthlyDayWeek.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'cboMonthlyOccurrence
    '
    Me.cboMonthlyOccurrence.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboMonthlyOccurrence.Enabled = False
    Me.cboMonthlyOccurrence.Location = New System.Drawing.Point(60, 73)
    Me.cboMonthlyOccurrence.Name = "cboMonthlyOccurrence"
    Me.cboMonthlyOccurrence.Size = New System.Drawing.Size(75, 20)
    Me.cboMonthlyOccurrence.TabIndex = 5
    Me.cboMonthlyOccurrence.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
    '
    'rdbDayOfMonth
    '
    Me.rdbDayOfMonth.Checked = True
    Me.rdbDayOfMonth.Location = New System.Drawing.Point(10, 50)
    Me.rdbDayOfMonth.Name = "rdbDayOfMonth"
    Me.rdbDayOfMonth.Size = New System.Drawing.Size(48, 16)
    Me.rdbDayOfMonth.TabIndex = 1
    Me.rdbDayOfMonth.TabStop = True
    Me.rdbDayOfMonth.Text = "Day"
    '
    'rdbMonthNth
    '
    Me.rdbMonthNth.Location = New System.Drawing.Point(10, 75)
    Me.rdbMonthNth.Name = "rdbMonthNth"
    Me.rdbMonthNth.Size = New System.Drawing.Size(44, 16)
    Me.rdbMonthNth.TabIndex = 1
    Me.rdbMonthNth.Text = "The"
    '
    'rdbOnce
    '
    Me.rdbOnce.BackColor = System.Drawing.Color.Transparent
    Me.rdbOnce.Checked = True
    Me.rdbOnce.Location = New System.Drawing.Point(18, 26)
    Me.rdbOnce.Name = "rdbOnce"
    Me.rdbOnce.Size = New System.Drawing.Size(64, 16)
    Me.rdbOnce.TabIndex = 6
    Me.rdbOnce.TabStop = True
    Me.rdbOnce.Text = "Once"
    '
    'rdbWeekly
    '
    Me.rdbWeekly.BackColor = System.Drawing.Color.Transparent
    Me.rdbWeekly.Location = New System.Drawing.Point(18, 63)
    Me.rdbWeekly.Name = "rdbWeekly"
    Me.rdbWeekly.Size = New System.Drawing.Size(64, 16)
    Me.rdbWeekly.TabIndex = 3
    Me.rdbWeekly.Text = "Weekly"
    '
    'rdbDaily
    '
    Me.rdbDaily.BackColor = System.Drawing.Color.Transparent
    Me.rdbDaily.Location = New System.Drawing.Point(18, 44)
    Me.rdbDaily.Name = "rdbDaily"
    Me.rdbDaily.Size = New System.Drawing.Size(64, 16)
    Me.rdbDaily.TabIndex = 0
    Me.rdbDaily.Text = "Daily"
    '
    'rdbMonthly
    '
    Me.rdbMonthly.BackColor = System.Drawing.Color.Transparent
    Me.rdbMonthly.Location = New System.Drawing.Point(18, 82)
    Me.rdbMonthly.Name = "rdbMonthly"
    Me.rdbMonthly.Size = New System.Drawing.Size(64, 16)
    Me.rdbMonthly.TabIndex = 5
    Me.rdbMonthly.Text = "Monthly"
    '
    'rdbYearly
    '
    Me.rdbYearly.BackColor = System.Drawing.Color.Transparent
    Me.rdbYearly.Location = New System.Drawing.Point(18, 101)
    Me.rdbYearly.Name = "rdbYearly"
    Me.rdbYearly.Size = New System.Drawing.Size(64, 16)
    Me.rdbYearly.TabIndex = 5
    Me.rdbYearly.Text = "Yearly"
    '
    'grbOncePattern
    '
    Me.grbOncePattern.Controls.Add(Me.lblOnce)
    Me.grbOncePattern.Location = New System.Drawing.Point(90, 20)
    Me.grbOncePattern.Name = "grbOncePattern"
    Me.grbOncePattern.Size = New System.Drawing.Size(364, 103)
    Me.grbOncePattern.TabIndex = 5
    Me.grbOncePattern.Visible = False
    Me.grbOncePattern.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
    '
    'lblOnce
    '
    Me.lblOnce.AutoSize = True
    Me.lblOnce.Location = New System.Drawing.Point(16, 21)
    Me.lblOnce.Name = "lblOnce"
    Me.lblOnce.Size = New System.Drawing.Size(153, 13)
    Me.lblOnce.TabIndex = 7
    Me.lblOnce.Text = "This  activity occurs only once."
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
    Me.ImageList1.Images.SetKeyName(0, "Appointment_Call.bmp")
    Me.ImageList1.Images.SetKeyName(1, "Appointment_Meeting.bmp")
    Me.ImageList1.Images.SetKeyName(2, "Appointment_ToDo.bmp")
    Me.ImageList1.Images.SetKeyName(3, "new.bmp")
    Me.ImageList1.Images.SetKeyName(4, "Appointment_Notes.bmp")
    Me.ImageList1.Images.SetKeyName(5, "Appointment_Recurring.bmp")
    Me.ImageList1.Images.SetKeyName(6, "Appointment_Alarmed.bmp")
    Me.ImageList1.Images.SetKeyName(7, "Appointment_isPrivate.bmp")
    Me.ImageList1.Images.SetKeyName(8, "Appointment_ActivitySeries.bmp")
    Me.ImageList1.Images.SetKeyName(9, "Appointment_ProjectTotals.bmp")
    Me.ImageList1.Images.SetKeyName(10, "Appointment_InvitationGreenCircle.bmp")
    Me.ImageList1.Images.SetKeyName(11, "Appointment_InvitationGreenRedCircle.bmp")
    Me.ImageList1.Images.SetKeyName(12, "Appointment_InvitationGreenYellowCircle.bmp")
    Me.ImageList1.Images.SetKeyName(13, "Appointment_InvitationRedCircle.bmp")
    Me.ImageList1.Images.SetKeyName(14, "Appointment_InvitationYellowCircle.bmp")
    Me.ImageList1.Images.SetKeyName(15, "Appointment_InvitationYellowRedCircle.bmp")
    '
    'usrAppointmentRecurrencePattern
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.grbPattern)
    Me.Controls.Add(Me.grbRecurrenceRange)
    Me.Name = "usrAppointmentRecurrencePattern"
    Me.Size = New System.Drawing.Size(477, 223)
    CType(Me.grbRecurrenceRange, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbRecurrenceRange.ResumeLayout(False)
    Me.grbRecurrenceRange.PerformLayout()
    CType(Me.grbPattern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbPattern.ResumeLayout(False)
    CType(Me.grbWeeklyPattern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbWeeklyPattern.ResumeLayout(False)
    Me.grbWeeklyPattern.PerformLayout()
    CType(Me.numWeeklyInterval, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grbDailyPattern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbDailyPattern.ResumeLayout(False)
    Me.grbDailyPattern.PerformLayout()
    CType(Me.numDailyInterval, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grbYearlyPattern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbYearlyPattern.ResumeLayout(False)
    Me.grbYearlyPattern.PerformLayout()
    CType(Me.numYearlyInterval, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grbMonthlyPattern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbMonthlyPattern.ResumeLayout(False)
    Me.grbMonthlyPattern.PerformLayout()
    CType(Me.numMonthlyInterval, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grbOncePattern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbOncePattern.ResumeLayout(False)
    Me.grbOncePattern.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents grbRecurrenceRange As Janus.Windows.EditControls.UIGroupBox
  Friend WithEvents numOccurrences As Janus.Windows.GridEX.EditControls.NumericEditBox
  Friend WithEvents rdbNoEndDate As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents jccRecurrenceStartDate As Janus.Windows.CalendarCombo.CalendarCombo
  Friend WithEvents label3 As System.Windows.Forms.Label
  Friend WithEvents rdbOccurrences As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbPatternEndDate As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents jccRecurrenceEndDate As Janus.Windows.CalendarCombo.CalendarCombo
  Friend WithEvents label10 As System.Windows.Forms.Label
  Friend WithEvents grbPattern As Janus.Windows.EditControls.UIGroupBox
  Friend WithEvents grbWeeklyPattern As Janus.Windows.EditControls.UIGroupBox
  Friend WithEvents chkMonday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents chkTuesday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents chkWednesday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents chkSunday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents chkThursday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents chkSaturday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents chkFriday As Janus.Windows.EditControls.UICheckBox
  Friend WithEvents label4 As System.Windows.Forms.Label
  Friend WithEvents label9 As System.Windows.Forms.Label
  Friend WithEvents grbYearlyPattern As Janus.Windows.EditControls.UIGroupBox
  Friend WithEvents cboYearlyOccurrence As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents label14 As System.Windows.Forms.Label
  Friend WithEvents rdbMonthOfYear As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents cboYearlyDayOfWeek As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents rdbYearNth As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents cboMonthOfYear As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents cboMonthOfYearNth As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents grbMonthlyPattern As Janus.Windows.EditControls.UIGroupBox
  Friend WithEvents cboMonthlyDayWeek As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents cboMonthlyOccurrence As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents rdbDayOfMonth As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbMonthNth As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents grbDailyPattern As Janus.Windows.EditControls.UIGroupBox


  Friend WithEvents rdbDailyInterval As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbWeekDay As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents lbleveryDays As System.Windows.Forms.Label
  Friend WithEvents rdbWeekendDay As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbWeekly As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbDaily As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbMonthly As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents rdbYearly As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents grbOncePattern As Janus.Windows.EditControls.UIGroupBox
  Friend WithEvents lblOnce As System.Windows.Forms.Label
  Friend WithEvents rdbOnce As Janus.Windows.EditControls.UIRadioButton
  Friend WithEvents numDailyInterval As System.Windows.Forms.NumericUpDown
  Friend WithEvents numWeeklyInterval As System.Windows.Forms.NumericUpDown
  Friend WithEvents numMonthlyInterval As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents numYearlyInterval As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents cboDayOfMonth As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents cboYearlyDayOfMonth As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
