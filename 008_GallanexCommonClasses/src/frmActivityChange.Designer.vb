Partial Class frmActivityChange
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Friend WithEvents pnlMain As DevExpress.XtraEditors.GroupControl

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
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
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.chkPriority = New DevExpress.XtraEditors.CheckEdit
        Me.chkType = New DevExpress.XtraEditors.CheckEdit
        Me.chkRegarding = New DevExpress.XtraEditors.CheckEdit
        Me.txtRegarding = New System.Windows.Forms.TextBox
        Me.chkDate = New DevExpress.XtraEditors.CheckEdit
        Me.calDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.chkLocation = New DevExpress.XtraEditors.CheckEdit
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.cboPriority = New System.Windows.Forms.ComboBox
        Me.pnlMain = New DevExpress.XtraEditors.GroupControl
        CType(Me.chkPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegarding.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(374, 211)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(254, 211)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 4
        Me.uiBtnOK.Text = "Change"
        '
        'chkPriority
        '
        Me.chkPriority.Location = New System.Drawing.Point(21, 94)
        Me.chkPriority.Name = "chkPriority"
        Me.chkPriority.Properties.Caption = "Change Priority to:"
        Me.chkPriority.Size = New System.Drawing.Size(125, 19)
        Me.chkPriority.TabIndex = 38
        '
        'chkType
        '
        Me.chkType.Location = New System.Drawing.Point(21, 66)
        Me.chkType.Name = "chkType"
        Me.chkType.Properties.Caption = "Change Type to:"
        Me.chkType.Size = New System.Drawing.Size(114, 19)
        Me.chkType.TabIndex = 40
        '
        'chkRegarding
        '
        Me.chkRegarding.Location = New System.Drawing.Point(21, 122)
        Me.chkRegarding.Name = "chkRegarding"
        Me.chkRegarding.Properties.Caption = "Change Regarding to:"
        Me.chkRegarding.Size = New System.Drawing.Size(146, 19)
        Me.chkRegarding.TabIndex = 42
        '
        'txtRegarding
        '
        Me.txtRegarding.Enabled = False
        Me.txtRegarding.Location = New System.Drawing.Point(190, 118)
        Me.txtRegarding.Name = "txtRegarding"
        Me.txtRegarding.Size = New System.Drawing.Size(240, 21)
        Me.txtRegarding.TabIndex = 43
        '
        'chkDate
        '
        Me.chkDate.Location = New System.Drawing.Point(21, 38)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Properties.Caption = "Change Date to:"
        Me.chkDate.Size = New System.Drawing.Size(114, 19)
        Me.chkDate.TabIndex = 44
        '
        'calDate
        '
        Me.calDate.Enabled = False
        Me.calDate.Location = New System.Drawing.Point(190, 35)
        Me.calDate.Name = "calDate"
        Me.calDate.Size = New System.Drawing.Size(240, 21)
        Me.calDate.TabIndex = 45
        Me.calDate.Value = New Date(2009, 6, 18, 0, 0, 0, 0)
        '
        'txtLocation
        '
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(190, 146)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(240, 21)
        Me.txtLocation.TabIndex = 47
        '
        'chkLocation
        '
        Me.chkLocation.Location = New System.Drawing.Point(21, 150)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Properties.Caption = "Change Location to:"
        Me.chkLocation.Size = New System.Drawing.Size(135, 19)
        Me.chkLocation.TabIndex = 46
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Enabled = False
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(190, 64)
        Me.cboType.Margin = New System.Windows.Forms.Padding(2)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(240, 21)
        Me.cboType.TabIndex = 181
        '
        'cboPriority
        '
        Me.cboPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriority.Enabled = False
        Me.cboPriority.FormattingEnabled = True
        Me.cboPriority.Location = New System.Drawing.Point(190, 90)
        Me.cboPriority.Margin = New System.Windows.Forms.Padding(2)
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Size = New System.Drawing.Size(240, 21)
        Me.cboPriority.TabIndex = 118
        '
        'pnlMain
        '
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
        Me.pnlMain.Size = New System.Drawing.Size(463, 182)
        Me.pnlMain.TabIndex = 181
        Me.pnlMain.Text = "Chnage multiple values"
        '
        'frmActivityChange
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(488, 255)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmActivityChange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change"
        CType(Me.chkPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegarding.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
