<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkManageMemoryAutomatically As System.Windows.Forms.CheckBox
    Friend WithEvents cboTimer As System.Windows.Forms.ComboBox
    Friend WithEvents chkToolbarVisible As System.Windows.Forms.CheckBox
    Friend WithEvents cboToolBarEvent As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFloor As System.Windows.Forms.ComboBox
    Friend WithEvents UiButton2 As System.Windows.Forms.Button
    Friend WithEvents uibtnSave As System.Windows.Forms.Button
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
    Friend WithEvents cboToolBarDisplayStyle As System.Windows.Forms.ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.chkManageMemoryAutomatically = New System.Windows.Forms.CheckBox
        Me.cboTimer = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboFloor = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cboToolBarDisplayStyle = New System.Windows.Forms.ComboBox
        Me.cboToolBarEvent = New System.Windows.Forms.ComboBox
        Me.chkToolbarVisible = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.uibtnSave = New System.Windows.Forms.Button
        Me.uibtnCancel = New System.Windows.Forms.Button
        Me.UiButton2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkManageMemoryAutomatically
        '
        Me.chkManageMemoryAutomatically.Location = New System.Drawing.Point(24, 20)
        Me.chkManageMemoryAutomatically.Name = "chkManageMemoryAutomatically"
        Me.chkManageMemoryAutomatically.Size = New System.Drawing.Size(200, 20)
        Me.chkManageMemoryAutomatically.TabIndex = 129
        Me.chkManageMemoryAutomatically.Text = "Reset Memory Automatically"
        '
        'cboTimer
        '
        Me.cboTimer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimer.Enabled = False
        Me.cboTimer.Items.AddRange(New Object() {""})
        Me.cboTimer.Location = New System.Drawing.Point(56, 48)
        Me.cboTimer.Name = "cboTimer"
        Me.cboTimer.Size = New System.Drawing.Size(128, 21)
        Me.cboTimer.TabIndex = 130
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboFloor)
        Me.GroupBox1.Controls.Add(Me.cboTimer)
        Me.GroupBox1.Controls.Add(Me.chkManageMemoryAutomatically)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(232, 128)
        Me.GroupBox1.TabIndex = 131
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Auto settings"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 16)
        Me.Label1.TabIndex = 132
        Me.Label1.Text = "Ignore memory below:"
        '
        'cboFloor
        '
        Me.cboFloor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFloor.Enabled = False
        Me.cboFloor.Location = New System.Drawing.Point(56, 96)
        Me.cboFloor.Name = "cboFloor"
        Me.cboFloor.Size = New System.Drawing.Size(128, 21)
        Me.cboFloor.TabIndex = 131
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboToolBarDisplayStyle)
        Me.GroupBox2.Controls.Add(Me.cboToolBarEvent)
        Me.GroupBox2.Controls.Add(Me.chkToolbarVisible)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(232, 112)
        Me.GroupBox2.TabIndex = 132
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Toolbar Button"
        '
        'cboToolBarDisplayStyle
        '
        Me.cboToolBarDisplayStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolBarDisplayStyle.Enabled = False
        Me.cboToolBarDisplayStyle.Location = New System.Drawing.Point(56, 80)
        Me.cboToolBarDisplayStyle.Name = "cboToolBarDisplayStyle"
        Me.cboToolBarDisplayStyle.Size = New System.Drawing.Size(128, 21)
        Me.cboToolBarDisplayStyle.TabIndex = 134
        '
        'cboToolBarEvent
        '
        Me.cboToolBarEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToolBarEvent.Enabled = False
        Me.cboToolBarEvent.Location = New System.Drawing.Point(56, 48)
        Me.cboToolBarEvent.Name = "cboToolBarEvent"
        Me.cboToolBarEvent.Size = New System.Drawing.Size(128, 21)
        Me.cboToolBarEvent.TabIndex = 130
        '
        'chkToolbarVisible
        '
        Me.chkToolbarVisible.Location = New System.Drawing.Point(24, 20)
        Me.chkToolbarVisible.Name = "chkToolbarVisible"
        Me.chkToolbarVisible.Size = New System.Drawing.Size(176, 20)
        Me.chkToolbarVisible.TabIndex = 129
        Me.chkToolbarVisible.Text = "Place button on ACT Toolbar"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 82)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 133
        Me.PictureBox1.TabStop = False
        '
        'uibtnSave
        '
        Me.uibtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnSave.Location = New System.Drawing.Point(104, 288)
        Me.uibtnSave.Name = "uibtnSave"
        Me.uibtnSave.Size = New System.Drawing.Size(64, 26)
        Me.uibtnSave.TabIndex = 134
        Me.uibtnSave.Text = "&Save"
        '
        'uibtnCancel
        '
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnCancel.Location = New System.Drawing.Point(176, 288)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(64, 26)
        Me.uibtnCancel.TabIndex = 135
        Me.uibtnCancel.Text = "&Cancel"
        '
        'UiButton2
        '
        Me.UiButton2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.UiButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiButton2.Location = New System.Drawing.Point(8, 288)
        Me.UiButton2.Name = "UiButton2"
        Me.UiButton2.Size = New System.Drawing.Size(88, 26)
        Me.UiButton2.TabIndex = 136
        Me.UiButton2.Text = "Reset Defaults"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.uibtnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uibtnCancel
        Me.ClientSize = New System.Drawing.Size(250, 328)
        Me.Controls.Add(Me.UiButton2)
        Me.Controls.Add(Me.uibtnCancel)
        Me.Controls.Add(Me.uibtnSave)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AMM Settings"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
