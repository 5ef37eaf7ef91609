Partial Class frmActivityChange
  Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
    Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
    Me.chkPriority = New DevExpress.XtraEditors.CheckEdit()
    Me.chkType = New DevExpress.XtraEditors.CheckEdit()
    Me.chkRegarding = New DevExpress.XtraEditors.CheckEdit()
    Me.txtRegarding = New System.Windows.Forms.TextBox()
    Me.chkDate = New DevExpress.XtraEditors.CheckEdit()
    Me.calDate = New Janus.Windows.CalendarCombo.CalendarCombo()
    Me.txtLocation = New System.Windows.Forms.TextBox()
    Me.chkLocation = New DevExpress.XtraEditors.CheckEdit()
    Me.cboType = New System.Windows.Forms.ComboBox()
    Me.cboPriority = New System.Windows.Forms.ComboBox()
    Me.pnlMain = New DevExpress.XtraEditors.GroupControl()
    Me.chkDuration = New DevExpress.XtraEditors.CheckEdit()
    Me.cboDurationValue = New System.Windows.Forms.ComboBox()
    Me.CalcboTime = New Janus.Windows.CalendarCombo.CalendarCombo()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.UiBbtnContacts = New Janus.Windows.EditControls.UIButton()
    Me.txtAttachedContacts = New System.Windows.Forms.TextBox()
    Me.chkContact = New DevExpress.XtraEditors.CheckEdit()
    Me.chkAlarm = New DevExpress.XtraEditors.CheckEdit()
    Me.cboAlarm = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.pnlBottonMaster.SuspendLayout()
    CType(Me.chkPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkRegarding.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlMain.SuspendLayout()
    CType(Me.chkDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkAlarm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pnlBottonMaster
    '
    Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
    Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
    Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 308)
    Me.pnlBottonMaster.Size = New System.Drawing.Size(557, 65)
    '
    'uiBtnCancel
    '
    Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnCancel.Location = New System.Drawing.Point(415, 17)
    Me.uiBtnCancel.Name = "uiBtnCancel"
    Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
    Me.uiBtnCancel.TabIndex = 1
    Me.uiBtnCancel.Text = "Cancel"
    '
    'uiBtnOK
    '
    Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.uiBtnOK.Enabled = False
    Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.uiBtnOK.Location = New System.Drawing.Point(270, 17)
    Me.uiBtnOK.Name = "uiBtnOK"
    Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
    Me.uiBtnOK.TabIndex = 0
    Me.uiBtnOK.Text = "Change"
    '
    'chkPriority
    '
    Me.chkPriority.Location = New System.Drawing.Point(15, 152)
    Me.chkPriority.Name = "chkPriority"
    Me.chkPriority.Properties.Caption = "Change Priority to:"
    Me.chkPriority.Size = New System.Drawing.Size(125, 20)
    Me.chkPriority.TabIndex = 4
    '
    'chkType
    '
    Me.chkType.Location = New System.Drawing.Point(15, 124)
    Me.chkType.Name = "chkType"
    Me.chkType.Properties.Caption = "Change Type to:"
    Me.chkType.Size = New System.Drawing.Size(114, 20)
    Me.chkType.TabIndex = 3
    '
    'chkRegarding
    '
    Me.chkRegarding.Location = New System.Drawing.Point(15, 180)
    Me.chkRegarding.Name = "chkRegarding"
    Me.chkRegarding.Properties.Caption = "Change Regarding to:"
    Me.chkRegarding.Size = New System.Drawing.Size(146, 20)
    Me.chkRegarding.TabIndex = 5
    '
    'txtRegarding
    '
    Me.txtRegarding.Enabled = False
    Me.txtRegarding.Location = New System.Drawing.Point(184, 176)
    Me.txtRegarding.Name = "txtRegarding"
    Me.txtRegarding.Size = New System.Drawing.Size(240, 21)
    Me.txtRegarding.TabIndex = 15
    '
    'chkDate
    '
    Me.chkDate.Location = New System.Drawing.Point(15, 72)
    Me.chkDate.Name = "chkDate"
    Me.chkDate.Properties.Caption = "Change Date to:"
    Me.chkDate.Size = New System.Drawing.Size(114, 20)
    Me.chkDate.TabIndex = 1
    '
    'calDate
    '
    Me.calDate.Enabled = False
    Me.calDate.Location = New System.Drawing.Point(184, 69)
    Me.calDate.Name = "calDate"
    Me.calDate.Size = New System.Drawing.Size(110, 21)
    Me.calDate.TabIndex = 10
    Me.calDate.Value = New Date(2009, 6, 18, 0, 0, 0, 0)
    '
    'txtLocation
    '
    Me.txtLocation.Enabled = False
    Me.txtLocation.Location = New System.Drawing.Point(184, 204)
    Me.txtLocation.Name = "txtLocation"
    Me.txtLocation.Size = New System.Drawing.Size(240, 21)
    Me.txtLocation.TabIndex = 16
    '
    'chkLocation
    '
    Me.chkLocation.Location = New System.Drawing.Point(15, 208)
    Me.chkLocation.Name = "chkLocation"
    Me.chkLocation.Properties.Caption = "Change Location to:"
    Me.chkLocation.Size = New System.Drawing.Size(135, 20)
    Me.chkLocation.TabIndex = 6
    '
    'cboType
    '
    Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboType.Enabled = False
    Me.cboType.FormattingEnabled = True
    Me.cboType.Location = New System.Drawing.Point(184, 122)
    Me.cboType.Margin = New System.Windows.Forms.Padding(2)
    Me.cboType.Name = "cboType"
    Me.cboType.Size = New System.Drawing.Size(240, 21)
    Me.cboType.TabIndex = 13
    '
    'cboPriority
    '
    Me.cboPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboPriority.Enabled = False
    Me.cboPriority.FormattingEnabled = True
    Me.cboPriority.Location = New System.Drawing.Point(184, 148)
    Me.cboPriority.Margin = New System.Windows.Forms.Padding(2)
    Me.cboPriority.Name = "cboPriority"
    Me.cboPriority.Size = New System.Drawing.Size(240, 21)
    Me.cboPriority.TabIndex = 14
    '
    'pnlMain
    '
    Me.pnlMain.Controls.Add(Me.chkDuration)
    Me.pnlMain.Controls.Add(Me.cboDurationValue)
    Me.pnlMain.Controls.Add(Me.CalcboTime)
    Me.pnlMain.Controls.Add(Me.Label11)
    Me.pnlMain.Controls.Add(Me.UiBbtnContacts)
    Me.pnlMain.Controls.Add(Me.txtAttachedContacts)
    Me.pnlMain.Controls.Add(Me.chkContact)
    Me.pnlMain.Controls.Add(Me.chkAlarm)
    Me.pnlMain.Controls.Add(Me.cboAlarm)
    Me.pnlMain.Controls.Add(Me.Label1)
    Me.pnlMain.Controls.Add(Me.cboType)
    Me.pnlMain.Controls.Add(Me.chkDate)
    Me.pnlMain.Controls.Add(Me.cboPriority)
    Me.pnlMain.Controls.Add(Me.chkLocation)
    Me.pnlMain.Controls.Add(Me.txtRegarding)
    Me.pnlMain.Controls.Add(Me.chkType)
    Me.pnlMain.Controls.Add(Me.calDate)
    Me.pnlMain.Controls.Add(Me.chkPriority)
    Me.pnlMain.Controls.Add(Me.txtLocation)
    Me.pnlMain.Controls.Add(Me.chkRegarding)
    Me.pnlMain.Location = New System.Drawing.Point(12, 12)
    Me.pnlMain.Name = "pnlMain"
    Me.pnlMain.Size = New System.Drawing.Size(533, 290)
    Me.pnlMain.TabIndex = 181
    Me.pnlMain.Text = "Change multiple values"
    '
    'chkDuration
    '
    Me.chkDuration.Location = New System.Drawing.Point(15, 98)
    Me.chkDuration.Name = "chkDuration"
    Me.chkDuration.Properties.Caption = "Change Duration to:"
    Me.chkDuration.Size = New System.Drawing.Size(123, 20)
    Me.chkDuration.TabIndex = 2
    '
    'cboDurationValue
    '
    Me.cboDurationValue.BackColor = System.Drawing.Color.White
    Me.cboDurationValue.Enabled = False
    Me.cboDurationValue.Items.AddRange(New Object() {"5 Min", "10 Min", "15 Min", "20 Min", "30 Min", "45 Min", "1 Hr", "1 Hr 30 Min", "2 Hr", "2 Hr 30 Min", "3 Hr", "3 Hr 30 Min", "4 Hr", "4 Hr 30 Min"})
    Me.cboDurationValue.Location = New System.Drawing.Point(183, 96)
    Me.cboDurationValue.Name = "cboDurationValue"
    Me.cboDurationValue.Size = New System.Drawing.Size(111, 21)
    Me.cboDurationValue.TabIndex = 12
    '
    'CalcboTime
    '
    Me.CalcboTime.CustomFormat = "h:mm tt"
    Me.CalcboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
    Me.CalcboTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
    Me.CalcboTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.SpinButton
    Me.CalcboTime.Enabled = False
    Me.CalcboTime.Location = New System.Drawing.Point(352, 69)
    Me.CalcboTime.MinuteIncrement = 15
    Me.CalcboTime.Name = "CalcboTime"
    Me.CalcboTime.ShowDropDown = False
    Me.CalcboTime.ShowUpDown = True
    Me.CalcboTime.Size = New System.Drawing.Size(72, 21)
    Me.CalcboTime.TabIndex = 11
    Me.CalcboTime.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(314, 72)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(34, 16)
    Me.Label11.TabIndex = 195
    Me.Label11.Text = "Time:"
    '
    'UiBbtnContacts
    '
    Me.UiBbtnContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UiBbtnContacts.Enabled = False
    Me.UiBbtnContacts.Location = New System.Drawing.Point(435, 41)
    Me.UiBbtnContacts.Name = "UiBbtnContacts"
    Me.UiBbtnContacts.Size = New System.Drawing.Size(93, 24)
    Me.UiBbtnContacts.TabIndex = 9
    Me.UiBbtnContacts.Text = "Select Contacts"
    '
    'txtAttachedContacts
    '
    Me.txtAttachedContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtAttachedContacts.BackColor = System.Drawing.Color.White
    Me.txtAttachedContacts.Enabled = False
    Me.txtAttachedContacts.Location = New System.Drawing.Point(158, 42)
    Me.txtAttachedContacts.Name = "txtAttachedContacts"
    Me.txtAttachedContacts.ReadOnly = True
    Me.txtAttachedContacts.Size = New System.Drawing.Size(268, 21)
    Me.txtAttachedContacts.TabIndex = 8
    '
    'chkContact
    '
    Me.chkContact.Location = New System.Drawing.Point(15, 44)
    Me.chkContact.Name = "chkContact"
    Me.chkContact.Properties.Caption = "Change Contact to:"
    Me.chkContact.Size = New System.Drawing.Size(114, 20)
    Me.chkContact.TabIndex = 0
    '
    'chkAlarm
    '
    Me.chkAlarm.Location = New System.Drawing.Point(15, 235)
    Me.chkAlarm.Name = "chkAlarm"
    Me.chkAlarm.Properties.Caption = "Change Alarm to:"
    Me.chkAlarm.Size = New System.Drawing.Size(135, 20)
    Me.chkAlarm.TabIndex = 7
    '
    'cboAlarm
    '
    Me.cboAlarm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboAlarm.Enabled = False
    Me.cboAlarm.FormattingEnabled = True
    Me.cboAlarm.Location = New System.Drawing.Point(183, 230)
    Me.cboAlarm.Margin = New System.Windows.Forms.Padding(2)
    Me.cboAlarm.Name = "cboAlarm"
    Me.cboAlarm.Size = New System.Drawing.Size(240, 21)
    Me.cboAlarm.TabIndex = 17
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(74, 266)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(295, 13)
    Me.Label1.TabIndex = 182
    Me.Label1.Text = "NOTE : Change values only works on activities NOT cleared."
    '
    'frmActivityChange
    '
    Me.AcceptButton = Me.uiBtnOK
    Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
    Me.CancelButton = Me.uiBtnCancel
    Me.ClientSize = New System.Drawing.Size(557, 373)
    Me.Controls.Add(Me.pnlMain)
    Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Name = "frmActivityChange"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Change"
    Me.Controls.SetChildIndex(Me.pnlMain, 0)
    Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
    Me.pnlBottonMaster.ResumeLayout(False)
    CType(Me.chkPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkRegarding.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlMain.ResumeLayout(False)
    Me.pnlMain.PerformLayout()
    CType(Me.chkDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkAlarm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
  Friend WithEvents chkPriority As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents chkType As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents chkRegarding As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents txtRegarding As System.Windows.Forms.TextBox
  Friend WithEvents chkDate As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents calDate As Janus.Windows.CalendarCombo.CalendarCombo
  Friend WithEvents txtLocation As System.Windows.Forms.TextBox
  Friend WithEvents chkLocation As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents cboType As System.Windows.Forms.ComboBox
  Friend WithEvents cboPriority As System.Windows.Forms.ComboBox
  Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
  Friend WithEvents pnlMain As DevExpress.XtraEditors.GroupControl
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents chkAlarm As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents cboAlarm As System.Windows.Forms.ComboBox
  Friend WithEvents UiBbtnContacts As Janus.Windows.EditControls.UIButton
  Friend WithEvents txtAttachedContacts As System.Windows.Forms.TextBox
  Friend WithEvents chkContact As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents CalcboTime As Janus.Windows.CalendarCombo.CalendarCombo
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents chkDuration As DevExpress.XtraEditors.CheckEdit
  Friend WithEvents cboDurationValue As System.Windows.Forms.ComboBox
End Class
