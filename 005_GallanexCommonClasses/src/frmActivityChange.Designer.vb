Partial Class frmActivityChange
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'FormOverrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the WindowsForm Designer
    'It can be modified using the WindowsForm Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.chkPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegarding.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 269)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(488, 65)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(346, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(201, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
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
        Me.pnlMain.Size = New System.Drawing.Size(463, 233)
        Me.pnlMain.TabIndex = 181
        Me.pnlMain.Text = "Chnage multiple values"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(78, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(352, 13)
        Me.Label1.TabIndex = 182
        Me.Label1.Text = "NOTE : Change values only works on activities NOT cleared."
        '
        'frmActivityChange
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(488, 334)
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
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
    Friend WithEvents pnlMain As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
