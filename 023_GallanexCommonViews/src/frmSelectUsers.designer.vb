<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSelectUsers
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectUsers))
        Me.uiBtnOK = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.uiBtnCancel = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.UiRadioAll = New Janus.Windows.EditControls.UIRadioButton()
        Me.UiRadioUser = New Janus.Windows.EditControls.UIRadioButton()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboTeams = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 338)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(335, 65)
        Me.pnlBottonMaster.Visible = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BorderColor = System.Drawing.Color.Black
        Me.uiBtnOK.BorderWidth = 1
        Me.uiBtnOK.ButtonText = "&OK"
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(106, 361)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 3
        Me.uiBtnOK.Text = "&OK"
        Me.uiBtnOK.Tooltip = ""
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BorderColor = System.Drawing.Color.Black
        Me.uiBtnCancel.BorderWidth = 1
        Me.uiBtnCancel.ButtonText = "Cancel"
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(223, 361)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 4
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.Tooltip = ""
        '
        'UiRadioAll
        '
        Me.UiRadioAll.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioAll.Checked = True
        Me.UiRadioAll.Location = New System.Drawing.Point(13, 26)
        Me.UiRadioAll.Name = "UiRadioAll"
        Me.UiRadioAll.Size = New System.Drawing.Size(233, 18)
        Me.UiRadioAll.TabIndex = 48
        Me.UiRadioAll.TabStop = True
        Me.UiRadioAll.Text = "All Users"
        '
        'UiRadioUser
        '
        Me.UiRadioUser.BackColor = System.Drawing.Color.Transparent
        Me.UiRadioUser.Location = New System.Drawing.Point(13, 51)
        Me.UiRadioUser.Name = "UiRadioUser"
        Me.UiRadioUser.Size = New System.Drawing.Size(224, 18)
        Me.UiRadioUser.TabIndex = 47
        Me.UiRadioUser.Text = "Selected user"
        '
        'lstUsers
        '
        Me.lstUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUsers.FormattingEnabled = True
        Me.lstUsers.Location = New System.Drawing.Point(42, 79)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstUsers.Size = New System.Drawing.Size(255, 199)
        Me.lstUsers.TabIndex = 49
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cboTeams)
        Me.GroupBox1.Controls.Add(Me.UiRadioAll)
        Me.GroupBox1.Controls.Add(Me.lstUsers)
        Me.GroupBox1.Controls.Add(Me.UiRadioUser)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 292)
        Me.GroupBox1.TabIndex = 50
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Users:"
        '
        'cboTeams
        '
        Me.cboTeams.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTeams.FormattingEnabled = True
        Me.cboTeams.Location = New System.Drawing.Point(142, 49)
        Me.cboTeams.Name = "cboTeams"
        Me.cboTeams.Size = New System.Drawing.Size(155, 21)
        Me.cboTeams.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(241, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "To view user data select from the options below:"
        '
        'frmSelectUsers
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(335, 403)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectUsers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Users"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.uiBtnCancel, 0)
        Me.Controls.SetChildIndex(Me.uiBtnOK, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uiBtnOK As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnCancel As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents UiRadioAll As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioUser As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTeams As System.Windows.Forms.ComboBox

End Class
