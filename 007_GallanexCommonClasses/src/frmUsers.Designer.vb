<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsers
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblText = New System.Windows.Forms.Label()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.uiChkSplit = New System.Windows.Forms.CheckBox()
        Me.pnlConditionRuleName = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.pnlConditionRuleName.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(17, 44)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(200, 16)
        Me.lblText.TabIndex = 38
        Me.lblText.Text = "Label1"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(273, 69)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 37
        Me.uiBtnOK.Text = "Reassign"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(273, 109)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 36
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'lstUsers
        '
        Me.lstUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUsers.ItemHeight = 15
        Me.lstUsers.Location = New System.Drawing.Point(20, 69)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstUsers.Size = New System.Drawing.Size(237, 274)
        Me.lstUsers.TabIndex = 39
        '
        'uiChkSplit
        '
        Me.uiChkSplit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiChkSplit.AutoSize = True
        Me.uiChkSplit.Checked = True
        Me.uiChkSplit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiChkSplit.Location = New System.Drawing.Point(20, 359)
        Me.uiChkSplit.Name = "uiChkSplit"
        Me.uiChkSplit.Size = New System.Drawing.Size(182, 19)
        Me.uiChkSplit.TabIndex = 41
        Me.uiChkSplit.Text = "Split between selected users"
        Me.uiChkSplit.UseVisualStyleBackColor = True
        '
        'pnlConditionRuleName
        '
        Me.pnlConditionRuleName.BackColor = System.Drawing.Color.White
        Me.pnlConditionRuleName.Controls.Add(Me.lblText)
        Me.pnlConditionRuleName.Controls.Add(Me.uiBtnOK)
        Me.pnlConditionRuleName.Controls.Add(Me.uiBtnCancel)
        Me.pnlConditionRuleName.Controls.Add(Me.uiChkSplit)
        Me.pnlConditionRuleName.Controls.Add(Me.lstUsers)
        Me.pnlConditionRuleName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlConditionRuleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlConditionRuleName.Location = New System.Drawing.Point(0, 0)
        Me.pnlConditionRuleName.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConditionRuleName.Name = "pnlConditionRuleName"
        Me.pnlConditionRuleName.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlConditionRuleName.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.pnlConditionRuleName.PanelShowHelp = False
        Me.pnlConditionRuleName.PanelShowVideo = False
        Me.pnlConditionRuleName.PanelTitle = "Reassign Users"
        Me.pnlConditionRuleName.PanelTooltip = "Use this button to open the help video"
        Me.pnlConditionRuleName.Size = New System.Drawing.Size(395, 389)
        Me.pnlConditionRuleName.TabIndex = 163
        '
        'frmUsers
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(395, 389)
        Me.Controls.Add(Me.pnlConditionRuleName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUsers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Users"
        Me.pnlConditionRuleName.ResumeLayout(False)
        Me.pnlConditionRuleName.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiChkSplit As System.Windows.Forms.CheckBox
    Friend WithEvents pnlConditionRuleName As Gallanex.Common.Classes.usrPanelUrlGallanex
    Public WithEvents lstUsers As System.Windows.Forms.ListBox
End Class
