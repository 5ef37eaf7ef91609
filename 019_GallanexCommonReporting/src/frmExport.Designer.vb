<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExport))
        Dim GridExReports_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPassword1 = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.grpBoxPassword = New System.Windows.Forms.GroupBox
        Me.chkPassWordProtectFile = New System.Windows.Forms.CheckBox
        Me.txtPassword2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCancel = New Janus.Windows.EditControls.UIButton
        Me.btnOK = New Janus.Windows.EditControls.UIButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlFill = New System.Windows.Forms.Panel
        Me.GridExReports = New Janus.Windows.GridEX.GridEX
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxPassword.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(8, 70)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(541, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "NOTE - Setting a password allows you to protect your intellectual property if you" & _
            " plan to resell your custom reports."
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(270, 18)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(207, 20)
        Me.txtPassword1.TabIndex = 4
        Me.txtPassword1.UseSystemPasswordChar = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox1.TabIndex = 127
        Me.PictureBox1.TabStop = False
        '
        'grpBoxPassword
        '
        Me.grpBoxPassword.BackColor = System.Drawing.Color.Transparent
        Me.grpBoxPassword.Controls.Add(Me.chkPassWordProtectFile)
        Me.grpBoxPassword.Controls.Add(Me.Label5)
        Me.grpBoxPassword.Controls.Add(Me.txtPassword1)
        Me.grpBoxPassword.Controls.Add(Me.txtPassword2)
        Me.grpBoxPassword.Controls.Add(Me.Label1)
        Me.grpBoxPassword.Controls.Add(Me.Label2)
        Me.grpBoxPassword.Controls.Add(Me.PictureBox1)
        Me.grpBoxPassword.Location = New System.Drawing.Point(10, 19)
        Me.grpBoxPassword.Name = "grpBoxPassword"
        Me.grpBoxPassword.Size = New System.Drawing.Size(570, 92)
        Me.grpBoxPassword.TabIndex = 121
        Me.grpBoxPassword.TabStop = False
        Me.grpBoxPassword.Text = "        Password"
        '
        'chkPassWordProtectFile
        '
        Me.chkPassWordProtectFile.AutoSize = True
        Me.chkPassWordProtectFile.Location = New System.Drawing.Point(27, 35)
        Me.chkPassWordProtectFile.Name = "chkPassWordProtectFile"
        Me.chkPassWordProtectFile.Size = New System.Drawing.Size(108, 17)
        Me.chkPassWordProtectFile.TabIndex = 118
        Me.chkPassWordProtectFile.Text = "Password protect"
        Me.chkPassWordProtectFile.UseVisualStyleBackColor = True
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(270, 42)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(207, 20)
        Me.txtPassword2.TabIndex = 5
        Me.txtPassword2.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(197, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Conform:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(187, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Password:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(930, 76)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 33)
        Me.btnCancel.TabIndex = 120
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(807, 76)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 33)
        Me.btnOK.TabIndex = 119
        Me.btnOK.Text = "Export"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.grpBoxPassword)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 534)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1065, 121)
        Me.Panel1.TabIndex = 129
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.GridExReports)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Size = New System.Drawing.Size(1065, 534)
        Me.pnlFill.TabIndex = 130
        '
        'GridExReports
        '
        Me.GridExReports.AllowCardSizing = False
        Me.GridExReports.AllowColumnDrag = False
        Me.GridExReports.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExReports.ColumnAutoResize = True
        GridExReports_DesignTimeLayout.LayoutString = resources.GetString("GridExReports_DesignTimeLayout.LayoutString")
        Me.GridExReports.DesignTimeLayout = GridExReports_DesignTimeLayout
        Me.GridExReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridExReports.EmptyRows = True
        Me.GridExReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GridExReports.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridExReports.GroupByBoxVisible = False
        Me.GridExReports.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridExReports.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridExReports.Location = New System.Drawing.Point(0, 0)
        Me.GridExReports.Name = "GridExReports"
        Me.GridExReports.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridExReports.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridExReports.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
        Me.GridExReports.SettingsKey = "GridExReports"
        Me.GridExReports.Size = New System.Drawing.Size(1065, 534)
        Me.GridExReports.TabIndex = 11
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(653, 38)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(119, 17)
        Me.CheckBox1.TabIndex = 122
        Me.CheckBox1.Text = "Export auto-run files"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(1065, 655)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select reports to export"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxPassword.ResumeLayout(False)
        Me.grpBoxPassword.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlFill.ResumeLayout(False)
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents grpBoxPassword As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPassWordProtectFile As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents GridExReports As Janus.Windows.GridEX.GridEX
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
