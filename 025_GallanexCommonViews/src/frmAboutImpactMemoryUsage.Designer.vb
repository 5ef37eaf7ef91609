<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactMemoryUsage
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents chkMasterSwitch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpactMemoryUsage))
        Me.lblMemoryUpdate = New System.Windows.Forms.Label
        Me.PanelTracker = New System.Windows.Forms.Panel
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.cboToolbarRefreshSpeed = New System.Windows.Forms.ComboBox
        Me.UiBtnReset = New System.Windows.Forms.Button
        Me.UiButton3 = New System.Windows.Forms.Button
        Me.UiButton2 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkMasterSwitch = New DevExpress.XtraEditors.CheckEdit
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboFloor = New System.Windows.Forms.ComboBox
        Me.cboTimer = New System.Windows.Forms.ComboBox
        Me.chkManageMemoryAutomatically = New DevExpress.XtraEditors.CheckEdit
        Me.cboToolBarEvent = New System.Windows.Forms.ComboBox
        Me.chkToolbarVisible = New DevExpress.XtraEditors.CheckEdit
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.cboToolBarDisplayStyle = New System.Windows.Forms.ComboBox
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        CType(Me.chkMasterSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManageMemoryAutomatically.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkToolbarVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMemoryUpdate
        '
        Me.lblMemoryUpdate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMemoryUpdate.Location = New System.Drawing.Point(147, 172)
        Me.lblMemoryUpdate.Name = "lblMemoryUpdate"
        Me.lblMemoryUpdate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblMemoryUpdate.Size = New System.Drawing.Size(540, 22)
        Me.lblMemoryUpdate.TabIndex = 12
        Me.lblMemoryUpdate.Text = "Current"
        '
        'PanelTracker
        '
        Me.PanelTracker.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTracker.Location = New System.Drawing.Point(8, 13)
        Me.PanelTracker.Name = "PanelTracker"
        Me.PanelTracker.Size = New System.Drawing.Size(681, 159)
        Me.PanelTracker.TabIndex = 40
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        Me.tmrRefresh.Interval = 750
        '
        'cboToolbarRefreshSpeed
        '
        Me.cboToolbarRefreshSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolbarRefreshSpeed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboToolbarRefreshSpeed.Items.AddRange(New Object() {"Real Time", "Fast", "Medium", "Slow"})
        Me.cboToolbarRefreshSpeed.Location = New System.Drawing.Point(8, 172)
        Me.cboToolbarRefreshSpeed.Name = "cboToolbarRefreshSpeed"
        Me.cboToolbarRefreshSpeed.Size = New System.Drawing.Size(129, 21)
        Me.cboToolbarRefreshSpeed.TabIndex = 123
        '
        'UiBtnReset
        '
        Me.UiBtnReset.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnReset.Location = New System.Drawing.Point(135, 95)
        Me.UiBtnReset.Name = "UiBtnReset"
        Me.UiBtnReset.Size = New System.Drawing.Size(100, 32)
        Me.UiBtnReset.TabIndex = 136
        Me.UiBtnReset.Text = "Reset Now"
        '
        'UiButton3
        '
        Me.UiButton3.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.UiButton3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiButton3.Location = New System.Drawing.Point(466, 410)
        Me.UiButton3.Name = "UiButton3"
        Me.UiButton3.Size = New System.Drawing.Size(100, 33)
        Me.UiButton3.TabIndex = 137
        Me.UiButton3.Text = "&OK"
        '
        'UiButton2
        '
        Me.UiButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiButton2.Location = New System.Drawing.Point(20, 95)
        Me.UiButton2.Name = "UiButton2"
        Me.UiButton2.Size = New System.Drawing.Size(100, 32)
        Me.UiButton2.TabIndex = 142
        Me.UiButton2.Text = "Restore Defaults"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkMasterSwitch)
        Me.GroupBox2.Controls.Add(Me.UiBtnReset)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboFloor)
        Me.GroupBox2.Controls.Add(Me.UiButton2)
        Me.GroupBox2.Controls.Add(Me.cboTimer)
        Me.GroupBox2.Controls.Add(Me.chkManageMemoryAutomatically)
        Me.GroupBox2.Controls.Add(Me.cboToolBarEvent)
        Me.GroupBox2.Controls.Add(Me.chkToolbarVisible)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.cboToolBarDisplayStyle)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 219)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(677, 163)
        Me.GroupBox2.TabIndex = 138
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Settings"
        '
        'chkMasterSwitch
        '
        Me.chkMasterSwitch.Location = New System.Drawing.Point(25, 33)
        Me.chkMasterSwitch.Name = "chkMasterSwitch"
        Me.chkMasterSwitch.Properties.Caption = "Memory Manager Master Switch"
        Me.chkMasterSwitch.Size = New System.Drawing.Size(210, 19)
        Me.chkMasterSwitch.TabIndex = 137
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(280, 94)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 17)
        Me.PictureBox3.TabIndex = 136
        Me.PictureBox3.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(508, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 17)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "Toolbar icon  display style"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(298, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 17)
        Me.Label1.TabIndex = 132
        Me.Label1.Text = "Ignore memory below:"
        '
        'cboFloor
        '
        Me.cboFloor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFloor.Enabled = False
        Me.cboFloor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFloor.Location = New System.Drawing.Point(312, 111)
        Me.cboFloor.Name = "cboFloor"
        Me.cboFloor.Size = New System.Drawing.Size(120, 21)
        Me.cboFloor.TabIndex = 131
        '
        'cboTimer
        '
        Me.cboTimer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimer.Enabled = False
        Me.cboTimer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTimer.Items.AddRange(New Object() {""})
        Me.cboTimer.Location = New System.Drawing.Point(312, 55)
        Me.cboTimer.Name = "cboTimer"
        Me.cboTimer.Size = New System.Drawing.Size(120, 21)
        Me.cboTimer.TabIndex = 130
        '
        'chkManageMemoryAutomatically
        '
        Me.chkManageMemoryAutomatically.Location = New System.Drawing.Point(280, 33)
        Me.chkManageMemoryAutomatically.Name = "chkManageMemoryAutomatically"
        Me.chkManageMemoryAutomatically.Properties.Caption = "Reset memory automatically"
        Me.chkManageMemoryAutomatically.Size = New System.Drawing.Size(168, 19)
        Me.chkManageMemoryAutomatically.TabIndex = 129
        '
        'cboToolBarEvent
        '
        Me.cboToolBarEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolBarEvent.Enabled = False
        Me.cboToolBarEvent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboToolBarEvent.Location = New System.Drawing.Point(522, 55)
        Me.cboToolBarEvent.Name = "cboToolBarEvent"
        Me.cboToolBarEvent.Size = New System.Drawing.Size(120, 21)
        Me.cboToolBarEvent.TabIndex = 130
        '
        'chkToolbarVisible
        '
        Me.chkToolbarVisible.Location = New System.Drawing.Point(490, 33)
        Me.chkToolbarVisible.Name = "chkToolbarVisible"
        Me.chkToolbarVisible.Properties.Caption = "Place icon on the toolbar"
        Me.chkToolbarVisible.Size = New System.Drawing.Size(152, 19)
        Me.chkToolbarVisible.TabIndex = 129
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(490, 90)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 18)
        Me.PictureBox2.TabIndex = 133
        Me.PictureBox2.TabStop = False
        '
        'cboToolBarDisplayStyle
        '
        Me.cboToolBarDisplayStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolBarDisplayStyle.Enabled = False
        Me.cboToolBarDisplayStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboToolBarDisplayStyle.Location = New System.Drawing.Point(522, 116)
        Me.cboToolBarDisplayStyle.Name = "cboToolBarDisplayStyle"
        Me.cboToolBarDisplayStyle.Size = New System.Drawing.Size(120, 21)
        Me.cboToolBarDisplayStyle.TabIndex = 134
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(589, 410)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 33)
        Me.uiBtnCancel.TabIndex = 139
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'frmAboutImpactMemoryUsage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(699, 454)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cboToolbarRefreshSpeed)
        Me.Controls.Add(Me.PanelTracker)
        Me.Controls.Add(Me.lblMemoryUpdate)
        Me.Controls.Add(Me.UiButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpactMemoryUsage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ACT! Memory Usage Tracker by Gallanex Computing"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.chkMasterSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManageMemoryAutomatically.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkToolbarVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTracker As System.Windows.Forms.Panel
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents UiButton3 As System.Windows.Forms.Button
    Friend WithEvents UiBtnReset As System.Windows.Forms.Button
    Friend WithEvents lblMemoryUpdate As System.Windows.Forms.Label
    Friend WithEvents cboToolbarRefreshSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents UiButton2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFloor As System.Windows.Forms.ComboBox
    Friend WithEvents cboTimer As System.Windows.Forms.ComboBox
    Friend WithEvents chkManageMemoryAutomatically As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboToolBarDisplayStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cboToolBarEvent As System.Windows.Forms.ComboBox
    Friend WithEvents chkToolbarVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox


#End Region

End Class
