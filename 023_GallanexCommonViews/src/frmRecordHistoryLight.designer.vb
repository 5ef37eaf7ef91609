<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordHistoryLight
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecordHistoryLight))
        Me.CalcboTime = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.UiChkPrivate = New System.Windows.Forms.CheckBox()
        Me.UiBtnFollowUp = New Janus.Windows.EditControls.UIButton()
        Me.UibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.UiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.UibtnAttach = New Janus.Windows.EditControls.UIButton()
        Me.UiBbtnContacts = New Janus.Windows.EditControls.UIButton()
        Me.CalcboDate = New Janus.Windows.CalendarCombo.CalendarCombo()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Process1 = New System.Diagnostics.Process()
        Me.Associated = New System.Windows.Forms.Label()
        Me.cboTypes = New Janus.Windows.EditControls.UIComboBox()
        Me.cboRegarding = New Janus.Windows.EditControls.UIComboBox()
        Me.cboResults = New Janus.Windows.EditControls.UIComboBox()
        Me.cboDuration = New Janus.Windows.EditControls.UIComboBox()
        Me.cboUsers = New Janus.Windows.EditControls.UIComboBox()
        Me.UiBtnStop = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnSettings = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnPlay = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnReset = New DevExpress.XtraEditors.DropDownButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDuration = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtAttachedContacts = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtAssociated = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtAttachments = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CalcboTime
        '
        Me.CalcboTime.BorderStyle = Janus.Windows.CalendarCombo.BorderStyle.FlatThin
        Me.CalcboTime.CustomFormat = "h:mm tt"
        Me.CalcboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.CalcboTime.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.CalcboTime.EditStyle = Janus.Windows.CalendarCombo.EditStyle.SpinBoxShowFocus
        Me.CalcboTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcboTime.Location = New System.Drawing.Point(190, 42)
        Me.CalcboTime.MinuteIncrement = 15
        Me.CalcboTime.Name = "CalcboTime"
        Me.CalcboTime.ShowDropDown = False
        Me.CalcboTime.ShowUpDown = True
        Me.CalcboTime.Size = New System.Drawing.Size(82, 23)
        Me.CalcboTime.TabIndex = 6
        '
        'UiChkPrivate
        '
        Me.UiChkPrivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkPrivate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiChkPrivate.Location = New System.Drawing.Point(10, 16)
        Me.UiChkPrivate.Name = "UiChkPrivate"
        Me.UiChkPrivate.Size = New System.Drawing.Size(71, 19)
        Me.UiChkPrivate.TabIndex = 3
        Me.UiChkPrivate.Text = "Private"
        Me.UiChkPrivate.Visible = False
        '
        'UiBtnFollowUp
        '
        Me.UiBtnFollowUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiBtnFollowUp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnFollowUp.Location = New System.Drawing.Point(94, 7)
        Me.UiBtnFollowUp.Name = "UiBtnFollowUp"
        Me.UiBtnFollowUp.Size = New System.Drawing.Size(121, 34)
        Me.UiBtnFollowUp.TabIndex = 2
        Me.UiBtnFollowUp.Text = "&Follow Up"
        Me.UiBtnFollowUp.Visible = False
        '
        'UibtnOK
        '
        Me.UibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UibtnOK.Location = New System.Drawing.Point(363, 7)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(121, 34)
        Me.UibtnOK.TabIndex = 0
        Me.UibtnOK.Text = "&OK"
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnCancel.Location = New System.Drawing.Point(490, 7)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(121, 34)
        Me.UiBtnCancel.TabIndex = 1
        Me.UiBtnCancel.Text = "Cancel"
        '
        'Timer1
        '
        '
        'UibtnAttach
        '
        Me.UibtnAttach.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnAttach.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UibtnAttach.Location = New System.Drawing.Point(518, 253)
        Me.UibtnAttach.Name = "UibtnAttach"
        Me.UibtnAttach.Size = New System.Drawing.Size(92, 24)
        Me.UibtnAttach.TabIndex = 16
        Me.UibtnAttach.Text = "Attach"
        Me.UibtnAttach.Visible = False
        '
        'UiBbtnContacts
        '
        Me.UiBbtnContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBbtnContacts.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBbtnContacts.Location = New System.Drawing.Point(518, 224)
        Me.UiBbtnContacts.Name = "UiBbtnContacts"
        Me.UiBbtnContacts.Size = New System.Drawing.Size(92, 24)
        Me.UiBbtnContacts.TabIndex = 12
        Me.UiBbtnContacts.Text = "Contacts"
        Me.UiBbtnContacts.Visible = False
        '
        'CalcboDate
        '
        Me.CalcboDate.BorderStyle = Janus.Windows.CalendarCombo.BorderStyle.FlatThin
        Me.CalcboDate.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2007
        Me.CalcboDate.EditStyle = Janus.Windows.CalendarCombo.EditStyle.SpinBoxShowFocus
        Me.CalcboDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalcboDate.Location = New System.Drawing.Point(94, 42)
        Me.CalcboDate.Name = "CalcboDate"
        Me.CalcboDate.Size = New System.Drawing.Size(88, 23)
        Me.CalcboDate.TabIndex = 5
        Me.CalcboDate.Value = New Date(2025, 9, 17, 0, 0, 0, 0)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(282, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 18)
        Me.Label9.TabIndex = 75
        Me.Label9.Text = "Result"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 17)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "Regarding"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 257)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 23)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Attachment"
        Me.Label6.Visible = False
        '
        'Label3
        '
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(279, 291)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 18)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Manager"
        Me.Label3.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 17)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Type"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 20)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "Contact"
        Me.Label4.Visible = False
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'Associated
        '
        Me.Associated.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Associated.Location = New System.Drawing.Point(12, 292)
        Me.Associated.Name = "Associated"
        Me.Associated.Size = New System.Drawing.Size(77, 23)
        Me.Associated.TabIndex = 87
        Me.Associated.Text = "Share With"
        Me.Associated.Visible = False
        '
        'cboTypes
        '
        Me.cboTypes.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes.DropListFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTypes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTypes.Location = New System.Drawing.Point(94, 13)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(178, 23)
        Me.cboTypes.TabIndex = 2
        '
        'cboRegarding
        '
        Me.cboRegarding.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRegarding.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRegarding.Location = New System.Drawing.Point(94, 75)
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboRegarding.Size = New System.Drawing.Size(517, 23)
        Me.cboRegarding.TabIndex = 1
        '
        'cboResults
        '
        Me.cboResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboResults.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults.DropListFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboResults.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboResults.Location = New System.Drawing.Point(337, 13)
        Me.cboResults.Name = "cboResults"
        Me.cboResults.Size = New System.Drawing.Size(274, 23)
        Me.cboResults.TabIndex = 3
        '
        'cboDuration
        '
        Me.cboDuration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDuration.DropListFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDuration.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "5 Minutes"
        UiComboBoxItem1.Value = "5 Minutes"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "10 Minutes"
        UiComboBoxItem2.Value = "10 Minutes"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "15 Minutes"
        UiComboBoxItem3.Value = "15 Minutes"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "30 Minutes"
        UiComboBoxItem4.Value = "30 Minutes"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "45 Minutes"
        UiComboBoxItem5.Value = "45 Minutes"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "1 Hour"
        UiComboBoxItem6.Value = "1 Hour"
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "2 Hours"
        UiComboBoxItem7.Value = "2 Hours"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "3 Hours"
        UiComboBoxItem8.Value = "3 Hours"
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "4 Hours"
        UiComboBoxItem9.Value = "4 Hours"
        Me.cboDuration.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6, UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem9})
        Me.cboDuration.Location = New System.Drawing.Point(285, 42)
        Me.cboDuration.Name = "cboDuration"
        Me.cboDuration.Size = New System.Drawing.Size(153, 23)
        Me.cboDuration.TabIndex = 7
        '
        'cboUsers
        '
        Me.cboUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUsers.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboUsers.DropListFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUsers.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUsers.Location = New System.Drawing.Point(337, 288)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(274, 23)
        Me.cboUsers.TabIndex = 11
        Me.cboUsers.Visible = False
        '
        'UiBtnStop
        '
        Me.UiBtnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnStop.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnStop.ImageOptions.Image = CType(resources.GetObject("UiBtnStop.ImageOptions.Image"), System.Drawing.Image)
        Me.UiBtnStop.ImageOptions.ImageIndex = 0
        Me.UiBtnStop.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnStop.Location = New System.Drawing.Point(519, 41)
        Me.UiBtnStop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnStop.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnStop.Name = "UiBtnStop"
        Me.UiBtnStop.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnStop.Size = New System.Drawing.Size(29, 24)
        Me.UiBtnStop.TabIndex = 13
        '
        'UiBtnSettings
        '
        Me.UiBtnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnSettings.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnSettings.ImageOptions.Image = CType(resources.GetObject("UiBtnSettings.ImageOptions.Image"), System.Drawing.Image)
        Me.UiBtnSettings.ImageOptions.ImageIndex = 0
        Me.UiBtnSettings.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnSettings.Location = New System.Drawing.Point(580, 41)
        Me.UiBtnSettings.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnSettings.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnSettings.Name = "UiBtnSettings"
        Me.UiBtnSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UiBtnSettings.Size = New System.Drawing.Size(30, 24)
        Me.UiBtnSettings.TabIndex = 15
        '
        'UiBtnPlay
        '
        Me.UiBtnPlay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnPlay.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnPlay.ImageOptions.Image = CType(resources.GetObject("UiBtnPlay.ImageOptions.Image"), System.Drawing.Image)
        Me.UiBtnPlay.ImageOptions.ImageIndex = 0
        Me.UiBtnPlay.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnPlay.Location = New System.Drawing.Point(518, 41)
        Me.UiBtnPlay.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnPlay.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnPlay.Name = "UiBtnPlay"
        Me.UiBtnPlay.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnPlay.Size = New System.Drawing.Size(29, 24)
        Me.UiBtnPlay.TabIndex = 253
        '
        'UiBtnReset
        '
        Me.UiBtnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnReset.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnReset.ImageOptions.Image = CType(resources.GetObject("UiBtnReset.ImageOptions.Image"), System.Drawing.Image)
        Me.UiBtnReset.ImageOptions.ImageIndex = 0
        Me.UiBtnReset.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnReset.Location = New System.Drawing.Point(548, 41)
        Me.UiBtnReset.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnReset.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnReset.Name = "UiBtnReset"
        Me.UiBtnReset.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnReset.Size = New System.Drawing.Size(30, 24)
        Me.UiBtnReset.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.UiBtnCancel)
        Me.Panel1.Controls.Add(Me.UiBtnFollowUp)
        Me.Panel1.Controls.Add(Me.UibtnOK)
        Me.Panel1.Controls.Add(Me.UiChkPrivate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 279)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(623, 48)
        Me.Panel1.TabIndex = 256
        '
        'txtDuration
        '
        Me.txtDuration.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDuration.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDuration.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDuration.BackGroundColor = System.Drawing.Color.White
        Me.txtDuration.BorderColor = System.Drawing.Color.DarkGray
        Me.txtDuration.BorderSize = 1
        Me.txtDuration.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDuration.CornerDiameter = 4
        Me.txtDuration.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtDuration.DateValue = New Date(CType(0, Long))
        Me.txtDuration.Enabled = False
        Me.txtDuration.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDuration.FontColor = System.Drawing.Color.Black
        Me.txtDuration.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDuration.hasPickList = False
        Me.txtDuration.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Flat
        Me.txtDuration.isReadOnly = True
        Me.txtDuration.LabelText = Nothing
        Me.txtDuration.LabelWidth = 90
        Me.txtDuration.LayoutFieldText = ""
        Me.txtDuration.LayoutLabelText = ""
        Me.txtDuration.Location = New System.Drawing.Point(444, 42)
        Me.txtDuration.MultiLine = False
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtDuration.ShowLabel = False
        Me.txtDuration.Size = New System.Drawing.Size(68, 23)
        Me.txtDuration.SoftenUnFocus = True
        Me.txtDuration.TabIndex = 8
        Me.txtDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDuration.UseSystemPasswordChar = False
        Me.txtDuration.Value = ""
        '
        'txtAttachedContacts
        '
        Me.txtAttachedContacts.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAttachedContacts.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAttachedContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachedContacts.BackGroundColor = System.Drawing.Color.White
        Me.txtAttachedContacts.BorderColor = System.Drawing.Color.DarkGray
        Me.txtAttachedContacts.BorderSize = 1
        Me.txtAttachedContacts.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAttachedContacts.CornerDiameter = 4
        Me.txtAttachedContacts.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtAttachedContacts.DateValue = New Date(CType(0, Long))
        Me.txtAttachedContacts.Enabled = False
        Me.txtAttachedContacts.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAttachedContacts.FontColor = System.Drawing.Color.Black
        Me.txtAttachedContacts.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAttachedContacts.hasPickList = False
        Me.txtAttachedContacts.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Flat
        Me.txtAttachedContacts.isReadOnly = False
        Me.txtAttachedContacts.LabelText = Nothing
        Me.txtAttachedContacts.LabelWidth = 90
        Me.txtAttachedContacts.LayoutFieldText = ""
        Me.txtAttachedContacts.LayoutLabelText = ""
        Me.txtAttachedContacts.Location = New System.Drawing.Point(94, 224)
        Me.txtAttachedContacts.MultiLine = False
        Me.txtAttachedContacts.Name = "txtAttachedContacts"
        Me.txtAttachedContacts.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtAttachedContacts.ShowLabel = False
        Me.txtAttachedContacts.Size = New System.Drawing.Size(418, 23)
        Me.txtAttachedContacts.SoftenUnFocus = True
        Me.txtAttachedContacts.TabIndex = 4
        Me.txtAttachedContacts.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAttachedContacts.UseSystemPasswordChar = False
        Me.txtAttachedContacts.Value = ""
        Me.txtAttachedContacts.Visible = False
        '
        'txtAssociated
        '
        Me.txtAssociated.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAssociated.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAssociated.BackGroundColor = System.Drawing.Color.White
        Me.txtAssociated.BorderColor = System.Drawing.Color.DarkGray
        Me.txtAssociated.BorderSize = 1
        Me.txtAssociated.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAssociated.CornerDiameter = 4
        Me.txtAssociated.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtAssociated.DateValue = New Date(CType(0, Long))
        Me.txtAssociated.Enabled = False
        Me.txtAssociated.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAssociated.FontColor = System.Drawing.Color.Black
        Me.txtAssociated.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAssociated.hasPickList = False
        Me.txtAssociated.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Flat
        Me.txtAssociated.isReadOnly = True
        Me.txtAssociated.LabelText = Nothing
        Me.txtAssociated.LabelWidth = 90
        Me.txtAssociated.LayoutFieldText = ""
        Me.txtAssociated.LayoutLabelText = ""
        Me.txtAssociated.Location = New System.Drawing.Point(94, 288)
        Me.txtAssociated.MultiLine = False
        Me.txtAssociated.Name = "txtAssociated"
        Me.txtAssociated.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtAssociated.ShowLabel = False
        Me.txtAssociated.Size = New System.Drawing.Size(178, 23)
        Me.txtAssociated.SoftenUnFocus = True
        Me.txtAssociated.TabIndex = 10
        Me.txtAssociated.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAssociated.UseSystemPasswordChar = False
        Me.txtAssociated.Value = ""
        Me.txtAssociated.Visible = False
        '
        'txtAttachments
        '
        Me.txtAttachments.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAttachments.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAttachments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachments.BackGroundColor = System.Drawing.Color.White
        Me.txtAttachments.BorderColor = System.Drawing.Color.DarkGray
        Me.txtAttachments.BorderSize = 1
        Me.txtAttachments.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAttachments.CornerDiameter = 4
        Me.txtAttachments.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtAttachments.DateValue = New Date(CType(0, Long))
        Me.txtAttachments.Enabled = False
        Me.txtAttachments.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAttachments.FontColor = System.Drawing.Color.Black
        Me.txtAttachments.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAttachments.hasPickList = False
        Me.txtAttachments.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Flat
        Me.txtAttachments.isReadOnly = True
        Me.txtAttachments.LabelText = Nothing
        Me.txtAttachments.LabelWidth = 90
        Me.txtAttachments.LayoutFieldText = ""
        Me.txtAttachments.LayoutLabelText = ""
        Me.txtAttachments.Location = New System.Drawing.Point(94, 253)
        Me.txtAttachments.MultiLine = False
        Me.txtAttachments.Name = "txtAttachments"
        Me.txtAttachments.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtAttachments.ShowLabel = False
        Me.txtAttachments.Size = New System.Drawing.Size(418, 23)
        Me.txtAttachments.SoftenUnFocus = True
        Me.txtAttachments.TabIndex = 9
        Me.txtAttachments.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAttachments.UseSystemPasswordChar = False
        Me.txtAttachments.Value = ""
        Me.txtAttachments.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.TextBox1.Location = New System.Drawing.Point(94, 107)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(516, 169)
        Me.TextBox1.TabIndex = 258
        '
        'frmRecordHistoryLight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(623, 327)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDuration)
        Me.Controls.Add(Me.UiBtnReset)
        Me.Controls.Add(Me.UiBtnSettings)
        Me.Controls.Add(Me.UiBtnStop)
        Me.Controls.Add(Me.cboUsers)
        Me.Controls.Add(Me.cboDuration)
        Me.Controls.Add(Me.txtAttachedContacts)
        Me.Controls.Add(Me.cboResults)
        Me.Controls.Add(Me.cboRegarding)
        Me.Controls.Add(Me.cboTypes)
        Me.Controls.Add(Me.txtAssociated)
        Me.Controls.Add(Me.txtAttachments)
        Me.Controls.Add(Me.Associated)
        Me.Controls.Add(Me.CalcboTime)
        Me.Controls.Add(Me.UibtnAttach)
        Me.Controls.Add(Me.UiBbtnContacts)
        Me.Controls.Add(Me.CalcboDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UiBtnPlay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmRecordHistoryLight"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Record History"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CalcboTime As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents UiChkPrivate As System.Windows.Forms.CheckBox
    Friend WithEvents UiBtnFollowUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents UibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents UibtnAttach As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBbtnContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents CalcboDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents Associated As System.Windows.Forms.Label
    Friend WithEvents txtAssociated As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents txtAttachments As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents cboTypes As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboRegarding As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboResults As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtAttachedContacts As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents cboDuration As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboUsers As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiBtnStop As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnReset As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnPlay As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnSettings As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents txtDuration As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
