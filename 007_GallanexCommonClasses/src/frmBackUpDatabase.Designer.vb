<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackUpDatabase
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
        Me.chkIncludeAttachments = New System.Windows.Forms.CheckBox
        Me.chkPassWordProtectFile = New System.Windows.Forms.CheckBox
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.uibtnBrowse = New System.Windows.Forms.Button
        Me.txtPassword1 = New System.Windows.Forms.TextBox
        Me.txtPassword2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uibtnCancel = New System.Windows.Forms.Button
        Me.grpBoxPassword = New System.Windows.Forms.GroupBox
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.grpBoxPassword.SuspendLayout()
        Me.pnlCustomTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkIncludeAttachments
        '
        Me.chkIncludeAttachments.AutoSize = True
        Me.chkIncludeAttachments.Location = New System.Drawing.Point(29, 64)
        Me.chkIncludeAttachments.Name = "chkIncludeAttachments"
        Me.chkIncludeAttachments.Size = New System.Drawing.Size(143, 17)
        Me.chkIncludeAttachments.TabIndex = 0
        Me.chkIncludeAttachments.Text = "Include Attachments"
        Me.chkIncludeAttachments.UseVisualStyleBackColor = True
        '
        'chkPassWordProtectFile
        '
        Me.chkPassWordProtectFile.AutoSize = True
        Me.chkPassWordProtectFile.Location = New System.Drawing.Point(29, 85)
        Me.chkPassWordProtectFile.Name = "chkPassWordProtectFile"
        Me.chkPassWordProtectFile.Size = New System.Drawing.Size(145, 17)
        Me.chkPassWordProtectFile.TabIndex = 1
        Me.chkPassWordProtectFile.Text = "Password protect file"
        Me.chkPassWordProtectFile.UseVisualStyleBackColor = True
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(29, 36)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(567, 21)
        Me.txtFileName.TabIndex = 2
        '
        'uibtnBrowse
        '
        Me.uibtnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnBrowse.Location = New System.Drawing.Point(604, 36)
        Me.uibtnBrowse.Name = "uibtnBrowse"
        Me.uibtnBrowse.Size = New System.Drawing.Size(87, 23)
        Me.uibtnBrowse.TabIndex = 3
        Me.uibtnBrowse.Text = "Browse"
        Me.uibtnBrowse.UseVisualStyleBackColor = True
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(86, 23)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(222, 21)
        Me.txtPassword1.TabIndex = 4
        Me.txtPassword1.UseSystemPasswordChar = True
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(86, 47)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(222, 21)
        Me.txtPassword2.TabIndex = 5
        Me.txtPassword2.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Conform:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Password:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Back up files to:"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(499, 235)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(105, 30)
        Me.uiBtnOK.TabIndex = 9
        Me.uiBtnOK.Text = "&OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uibtnCancel
        '
        Me.uibtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnCancel.Location = New System.Drawing.Point(623, 235)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(105, 30)
        Me.uibtnCancel.TabIndex = 10
        Me.uibtnCancel.Text = "&Cancel"
        Me.uibtnCancel.UseVisualStyleBackColor = True
        '
        'grpBoxPassword
        '
        Me.grpBoxPassword.BackColor = System.Drawing.Color.Transparent
        Me.grpBoxPassword.Controls.Add(Me.txtPassword1)
        Me.grpBoxPassword.Controls.Add(Me.txtPassword2)
        Me.grpBoxPassword.Controls.Add(Me.Label1)
        Me.grpBoxPassword.Controls.Add(Me.Label2)
        Me.grpBoxPassword.Enabled = False
        Me.grpBoxPassword.Location = New System.Drawing.Point(197, 85)
        Me.grpBoxPassword.Name = "grpBoxPassword"
        Me.grpBoxPassword.Size = New System.Drawing.Size(324, 75)
        Me.grpBoxPassword.TabIndex = 11
        Me.grpBoxPassword.TabStop = False
        Me.grpBoxPassword.Text = "Password"
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pnlCustomTable.Controls.Add(Me.grpBoxPassword)
        Me.pnlCustomTable.Controls.Add(Me.chkIncludeAttachments)
        Me.pnlCustomTable.Controls.Add(Me.chkPassWordProtectFile)
        Me.pnlCustomTable.Controls.Add(Me.txtFileName)
        Me.pnlCustomTable.Controls.Add(Me.uibtnBrowse)
        Me.pnlCustomTable.Controls.Add(Me.Label3)
        Me.pnlCustomTable.Location = New System.Drawing.Point(14, 12)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(714, 204)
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
        Me.pnlCustomTable.TabIndex = 130
        Me.pnlCustomTable.Text = "Backup Database"
        '
        'frmBackUpDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(746, 277)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Controls.Add(Me.uibtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackUpDatabase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Back Up Database"
        Me.grpBoxPassword.ResumeLayout(False)
        Me.grpBoxPassword.PerformLayout()
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkIncludeAttachments As System.Windows.Forms.CheckBox
    Friend WithEvents chkPassWordProtectFile As System.Windows.Forms.CheckBox
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents uibtnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uibtnCancel As System.Windows.Forms.Button
    Friend WithEvents grpBoxPassword As System.Windows.Forms.GroupBox
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
End Class
