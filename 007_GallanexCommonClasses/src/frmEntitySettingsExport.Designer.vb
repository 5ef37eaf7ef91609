<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySettingsExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntitySettingsExport))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkfileTypeDTB = New System.Windows.Forms.CheckBox
        Me.chkfileTypeDLY = New System.Windows.Forms.CheckBox
        Me.chkfileTypeLAY = New System.Windows.Forms.CheckBox
        Me.chkfileTypeRULE = New System.Windows.Forms.CheckBox
        Me.chkfileTypeMATH = New System.Windows.Forms.CheckBox
        Me.chkfileTypeDOC = New System.Windows.Forms.CheckBox
        Me.chkfileTypeTPL = New System.Windows.Forms.CheckBox
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chklstCustomTable = New System.Windows.Forms.CheckedListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkfileTypeTOOL = New System.Windows.Forms.CheckBox
        Me.grpBoxPassword = New System.Windows.Forms.GroupBox
        Me.txtPassword1 = New System.Windows.Forms.TextBox
        Me.txtPassword2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkPassWordProtectFile = New System.Windows.Forms.CheckBox
        Me.pnlCustomTable.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxPassword.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(271, 538)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 30)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Export"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(394, 538)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkfileTypeDTB
        '
        Me.chkfileTypeDTB.AutoSize = True
        Me.chkfileTypeDTB.Checked = True
        Me.chkfileTypeDTB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeDTB.Location = New System.Drawing.Point(26, 26)
        Me.chkfileTypeDTB.Name = "chkfileTypeDTB"
        Me.chkfileTypeDTB.Size = New System.Drawing.Size(114, 17)
        Me.chkfileTypeDTB.TabIndex = 126
        Me.chkfileTypeDTB.Text = "Table Structure"
        Me.chkfileTypeDTB.UseVisualStyleBackColor = True
        '
        'chkfileTypeDLY
        '
        Me.chkfileTypeDLY.AutoSize = True
        Me.chkfileTypeDLY.Checked = True
        Me.chkfileTypeDLY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeDLY.Location = New System.Drawing.Point(26, 49)
        Me.chkfileTypeDLY.Name = "chkfileTypeDLY"
        Me.chkfileTypeDLY.Size = New System.Drawing.Size(120, 17)
        Me.chkfileTypeDLY.TabIndex = 127
        Me.chkfileTypeDLY.Text = "Data Entry Form"
        Me.chkfileTypeDLY.UseVisualStyleBackColor = True
        '
        'chkfileTypeLAY
        '
        Me.chkfileTypeLAY.AutoSize = True
        Me.chkfileTypeLAY.Checked = True
        Me.chkfileTypeLAY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeLAY.Location = New System.Drawing.Point(26, 72)
        Me.chkfileTypeLAY.Name = "chkfileTypeLAY"
        Me.chkfileTypeLAY.Size = New System.Drawing.Size(118, 17)
        Me.chkfileTypeLAY.TabIndex = 128
        Me.chkfileTypeLAY.Text = "Column Layouts"
        Me.chkfileTypeLAY.UseVisualStyleBackColor = True
        '
        'chkfileTypeRULE
        '
        Me.chkfileTypeRULE.AutoSize = True
        Me.chkfileTypeRULE.Checked = True
        Me.chkfileTypeRULE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeRULE.Location = New System.Drawing.Point(26, 95)
        Me.chkfileTypeRULE.Name = "chkfileTypeRULE"
        Me.chkfileTypeRULE.Size = New System.Drawing.Size(92, 17)
        Me.chkfileTypeRULE.TabIndex = 129
        Me.chkfileTypeRULE.Text = "Color Rules"
        Me.chkfileTypeRULE.UseVisualStyleBackColor = True
        '
        'chkfileTypeMATH
        '
        Me.chkfileTypeMATH.AutoSize = True
        Me.chkfileTypeMATH.Checked = True
        Me.chkfileTypeMATH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeMATH.Location = New System.Drawing.Point(187, 26)
        Me.chkfileTypeMATH.Name = "chkfileTypeMATH"
        Me.chkfileTypeMATH.Size = New System.Drawing.Size(110, 17)
        Me.chkfileTypeMATH.TabIndex = 130
        Me.chkfileTypeMATH.Text = "Math Functions"
        Me.chkfileTypeMATH.UseVisualStyleBackColor = True
        '
        'chkfileTypeDOC
        '
        Me.chkfileTypeDOC.AutoSize = True
        Me.chkfileTypeDOC.Checked = True
        Me.chkfileTypeDOC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeDOC.Location = New System.Drawing.Point(187, 49)
        Me.chkfileTypeDOC.Name = "chkfileTypeDOC"
        Me.chkfileTypeDOC.Size = New System.Drawing.Size(119, 17)
        Me.chkfileTypeDOC.TabIndex = 131
        Me.chkfileTypeDOC.Text = "Word Templates"
        Me.chkfileTypeDOC.UseVisualStyleBackColor = True
        '
        'chkfileTypeTPL
        '
        Me.chkfileTypeTPL.AutoSize = True
        Me.chkfileTypeTPL.Checked = True
        Me.chkfileTypeTPL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeTPL.Location = New System.Drawing.Point(187, 72)
        Me.chkfileTypeTPL.Name = "chkfileTypeTPL"
        Me.chkfileTypeTPL.Size = New System.Drawing.Size(117, 17)
        Me.chkfileTypeTPL.TabIndex = 132
        Me.chkfileTypeTPL.Text = "ACT! Templates"
        Me.chkfileTypeTPL.UseVisualStyleBackColor = True
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pnlCustomTable.Controls.Add(Me.PictureBox1)
        Me.pnlCustomTable.Controls.Add(Me.chklstCustomTable)
        Me.pnlCustomTable.Controls.Add(Me.Label5)
        Me.pnlCustomTable.Controls.Add(Me.Label3)
        Me.pnlCustomTable.Controls.Add(Me.Label4)
        Me.pnlCustomTable.Controls.Add(Me.GroupBox1)
        Me.pnlCustomTable.Controls.Add(Me.grpBoxPassword)
        Me.pnlCustomTable.Controls.Add(Me.chkPassWordProtectFile)
        Me.pnlCustomTable.Location = New System.Drawing.Point(14, 12)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(497, 508)
        '
        '
        '
        Me.pnlCustomTable.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pnlCustomTable.Style.BackColorGradientAngle = 90
        Me.pnlCustomTable.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderBottomWidth = 1
        Me.pnlCustomTable.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderLeftWidth = 1
        Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderRightWidth = 1
        Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderTopWidth = 1
        Me.pnlCustomTable.Style.CornerDiameter = 4
        Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlCustomTable.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 152
        Me.pnlCustomTable.Text = "Export custom table settings"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(168, 124)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 23)
        Me.PictureBox1.TabIndex = 117
        Me.PictureBox1.TabStop = False
        '
        'chklstCustomTable
        '
        Me.chklstCustomTable.FormattingEnabled = True
        Me.chklstCustomTable.Location = New System.Drawing.Point(157, 9)
        Me.chklstCustomTable.Name = "chklstCustomTable"
        Me.chklstCustomTable.Size = New System.Drawing.Size(320, 100)
        Me.chklstCustomTable.TabIndex = 116
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(162, 434)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(301, 46)
        Me.Label5.TabIndex = 115
        Me.Label5.Text = "NOTE - Setting a password allows you to protect your intellectual property if you" & _
            " plan to resell your custom table designs."
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(163, 372)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(301, 55)
        Me.Label3.TabIndex = 114
        Me.Label3.Text = "Exporting custom table settings allows you to move all the fields, data-entry for" & _
            "ms, support files and settings required to import this custom table into a diffe" & _
            "rent ACT! database."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(13, 9)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 13)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "Select custom table(s):"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkfileTypeDLY)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeDTB)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeTOOL)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeMATH)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeRULE)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeTPL)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeDOC)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeLAY)
        Me.GroupBox1.Location = New System.Drawing.Point(157, 228)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 125)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings Options"
        '
        'chkfileTypeTOOL
        '
        Me.chkfileTypeTOOL.AutoSize = True
        Me.chkfileTypeTOOL.Checked = True
        Me.chkfileTypeTOOL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeTOOL.Location = New System.Drawing.Point(187, 95)
        Me.chkfileTypeTOOL.Name = "chkfileTypeTOOL"
        Me.chkfileTypeTOOL.Size = New System.Drawing.Size(69, 17)
        Me.chkfileTypeTOOL.TabIndex = 133
        Me.chkfileTypeTOOL.Text = "Toolbar"
        Me.chkfileTypeTOOL.UseVisualStyleBackColor = True
        '
        'grpBoxPassword
        '
        Me.grpBoxPassword.BackColor = System.Drawing.Color.Transparent
        Me.grpBoxPassword.Controls.Add(Me.txtPassword1)
        Me.grpBoxPassword.Controls.Add(Me.txtPassword2)
        Me.grpBoxPassword.Controls.Add(Me.Label1)
        Me.grpBoxPassword.Controls.Add(Me.Label2)
        Me.grpBoxPassword.Enabled = False
        Me.grpBoxPassword.Location = New System.Drawing.Point(157, 128)
        Me.grpBoxPassword.Name = "grpBoxPassword"
        Me.grpBoxPassword.Size = New System.Drawing.Size(320, 81)
        Me.grpBoxPassword.TabIndex = 11
        Me.grpBoxPassword.TabStop = False
        Me.grpBoxPassword.Text = "        Password"
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(100, 23)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(207, 21)
        Me.txtPassword1.TabIndex = 4
        Me.txtPassword1.UseSystemPasswordChar = True
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(100, 47)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(207, 21)
        Me.txtPassword2.TabIndex = 5
        Me.txtPassword2.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Conform:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Password:"
        '
        'chkPassWordProtectFile
        '
        Me.chkPassWordProtectFile.AutoSize = True
        Me.chkPassWordProtectFile.Location = New System.Drawing.Point(24, 160)
        Me.chkPassWordProtectFile.Name = "chkPassWordProtectFile"
        Me.chkPassWordProtectFile.Size = New System.Drawing.Size(124, 17)
        Me.chkPassWordProtectFile.TabIndex = 1
        Me.chkPassWordProtectFile.Text = "Password protect"
        Me.chkPassWordProtectFile.UseVisualStyleBackColor = True
        '
        'frmEntitySettingsExport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(529, 580)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntitySettingsExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Settings"
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpBoxPassword.ResumeLayout(False)
        Me.grpBoxPassword.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkfileTypeDTB As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeDLY As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeLAY As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeRULE As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeMATH As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeDOC As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeTPL As System.Windows.Forms.CheckBox
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxPassword As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPassWordProtectFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeTOOL As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chklstCustomTable As System.Windows.Forms.CheckedListBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
