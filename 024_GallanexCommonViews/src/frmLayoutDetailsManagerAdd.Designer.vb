<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayoutDetailsManagerAdd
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
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEntityName = New System.Windows.Forms.Label()
        Me.txtLayoutName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label2)
        Me.usrPnlMasterSwitches.Controls.Add(Me.lblEntityName)
        Me.usrPnlMasterSwitches.Controls.Add(Me.Label1)
        Me.usrPnlMasterSwitches.Controls.Add(Me.txtLayoutName)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "New Layout Name"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(384, 160)
        Me.usrPnlMasterSwitches.TabIndex = 181
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(26, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(334, 31)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "The file name will always be prefaced with the name of the custom table."
        '
        'lblEntityName
        '
        Me.lblEntityName.Location = New System.Drawing.Point(26, 67)
        Me.lblEntityName.Name = "lblEntityName"
        Me.lblEntityName.Size = New System.Drawing.Size(150, 21)
        Me.lblEntityName.TabIndex = 31
        Me.lblEntityName.Text = "Entity"
        Me.lblEntityName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLayoutName
        '
        Me.txtLayoutName.Location = New System.Drawing.Point(182, 67)
        Me.txtLayoutName.Name = "txtLayoutName"
        Me.txtLayoutName.Size = New System.Drawing.Size(157, 21)
        Me.txtLayoutName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(158, 16)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Enter Layout Name"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 160)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(384, 54)
        Me.Panel1.TabIndex = 182
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(272, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Location = New System.Drawing.Point(152, 12)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "&Save"
        '
        'frmLayoutDetailsManagerAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 214)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLayoutDetailsManagerAdd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data-Entry Layout"
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.usrPnlMasterSwitches.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents usrPnlMasterSwitches As Common.Classes.usrPanelUrlGallanex
    Friend WithEvents txtLayoutName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblEntityName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
