<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySettingsSyncUpdate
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
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.lblBackUpFile = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblZipFile = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkfileTypeDLY = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeDTB = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeTOOL = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeMATH = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeRULE = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeTPL = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeDOC = New System.Windows.Forms.CheckBox()
        Me.chkfileTypeLAY = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlCustomTable.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pnlCustomTable.Controls.Add(Me.lblBackUpFile)
        Me.pnlCustomTable.Controls.Add(Me.Label2)
        Me.pnlCustomTable.Controls.Add(Me.Label1)
        Me.pnlCustomTable.Controls.Add(Me.lblZipFile)
        Me.pnlCustomTable.Controls.Add(Me.GroupBox1)
        Me.pnlCustomTable.Controls.Add(Me.Label3)
        Me.pnlCustomTable.Location = New System.Drawing.Point(12, 15)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(480, 422)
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
        Me.pnlCustomTable.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 155
        Me.pnlCustomTable.Text = "Update Settings Options"
        '
        'lblBackUpFile
        '
        Me.lblBackUpFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackUpFile.ForeColor = System.Drawing.Color.Maroon
        Me.lblBackUpFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBackUpFile.Location = New System.Drawing.Point(2, 352)
        Me.lblBackUpFile.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblBackUpFile.Name = "lblBackUpFile"
        Me.lblBackUpFile.Size = New System.Drawing.Size(467, 52)
        Me.lblBackUpFile.TabIndex = 118
        Me.lblBackUpFile.Text = "backup"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(66, 98)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(385, 36)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "2) BACKUP: Database backups will include a zip file of all Gallanex Toolkit setting" & _
            "s. The zip file location is displayed below."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(457, 28)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "This feature updates the ACT! database for syncing and backups."
        '
        'lblZipFile
        '
        Me.lblZipFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZipFile.ForeColor = System.Drawing.Color.Maroon
        Me.lblZipFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblZipFile.Location = New System.Drawing.Point(2, 291)
        Me.lblZipFile.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblZipFile.Name = "lblZipFile"
        Me.lblZipFile.Size = New System.Drawing.Size(467, 52)
        Me.lblZipFile.TabIndex = 115
        Me.lblZipFile.Text = "sync"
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
        Me.GroupBox1.Location = New System.Drawing.Point(69, 151)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 125)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings Options"
        '
        'chkfileTypeDLY
        '
        Me.chkfileTypeDLY.AutoSize = True
        Me.chkfileTypeDLY.Checked = True
        Me.chkfileTypeDLY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeDLY.Enabled = False
        Me.chkfileTypeDLY.Location = New System.Drawing.Point(39, 49)
        Me.chkfileTypeDLY.Name = "chkfileTypeDLY"
        Me.chkfileTypeDLY.Size = New System.Drawing.Size(102, 17)
        Me.chkfileTypeDLY.TabIndex = 127
        Me.chkfileTypeDLY.Text = "Data Entry Form"
        Me.chkfileTypeDLY.UseVisualStyleBackColor = True
        '
        'chkfileTypeDTB
        '
        Me.chkfileTypeDTB.AutoSize = True
        Me.chkfileTypeDTB.Checked = True
        Me.chkfileTypeDTB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeDTB.Enabled = False
        Me.chkfileTypeDTB.Location = New System.Drawing.Point(39, 26)
        Me.chkfileTypeDTB.Name = "chkfileTypeDTB"
        Me.chkfileTypeDTB.Size = New System.Drawing.Size(99, 17)
        Me.chkfileTypeDTB.TabIndex = 126
        Me.chkfileTypeDTB.Text = "Table Structure"
        Me.chkfileTypeDTB.UseVisualStyleBackColor = True
        '
        'chkfileTypeTOOL
        '
        Me.chkfileTypeTOOL.AutoSize = True
        Me.chkfileTypeTOOL.Checked = True
        Me.chkfileTypeTOOL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeTOOL.Enabled = False
        Me.chkfileTypeTOOL.Location = New System.Drawing.Point(205, 95)
        Me.chkfileTypeTOOL.Name = "chkfileTypeTOOL"
        Me.chkfileTypeTOOL.Size = New System.Drawing.Size(62, 17)
        Me.chkfileTypeTOOL.TabIndex = 133
        Me.chkfileTypeTOOL.Text = "Toolbar"
        Me.chkfileTypeTOOL.UseVisualStyleBackColor = True
        '
        'chkfileTypeMATH
        '
        Me.chkfileTypeMATH.AutoSize = True
        Me.chkfileTypeMATH.Checked = True
        Me.chkfileTypeMATH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeMATH.Enabled = False
        Me.chkfileTypeMATH.Location = New System.Drawing.Point(205, 26)
        Me.chkfileTypeMATH.Name = "chkfileTypeMATH"
        Me.chkfileTypeMATH.Size = New System.Drawing.Size(99, 17)
        Me.chkfileTypeMATH.TabIndex = 130
        Me.chkfileTypeMATH.Text = "Math Functions"
        Me.chkfileTypeMATH.UseVisualStyleBackColor = True
        '
        'chkfileTypeRULE
        '
        Me.chkfileTypeRULE.AutoSize = True
        Me.chkfileTypeRULE.Checked = True
        Me.chkfileTypeRULE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeRULE.Enabled = False
        Me.chkfileTypeRULE.Location = New System.Drawing.Point(39, 95)
        Me.chkfileTypeRULE.Name = "chkfileTypeRULE"
        Me.chkfileTypeRULE.Size = New System.Drawing.Size(80, 17)
        Me.chkfileTypeRULE.TabIndex = 129
        Me.chkfileTypeRULE.Text = "Color Rules"
        Me.chkfileTypeRULE.UseVisualStyleBackColor = True
        '
        'chkfileTypeTPL
        '
        Me.chkfileTypeTPL.AutoSize = True
        Me.chkfileTypeTPL.Checked = True
        Me.chkfileTypeTPL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeTPL.Enabled = False
        Me.chkfileTypeTPL.Location = New System.Drawing.Point(205, 72)
        Me.chkfileTypeTPL.Name = "chkfileTypeTPL"
        Me.chkfileTypeTPL.Size = New System.Drawing.Size(102, 17)
        Me.chkfileTypeTPL.TabIndex = 132
        Me.chkfileTypeTPL.Text = "ACT! Templates"
        Me.chkfileTypeTPL.UseVisualStyleBackColor = True
        '
        'chkfileTypeDOC
        '
        Me.chkfileTypeDOC.AutoSize = True
        Me.chkfileTypeDOC.Checked = True
        Me.chkfileTypeDOC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeDOC.Enabled = False
        Me.chkfileTypeDOC.Location = New System.Drawing.Point(205, 49)
        Me.chkfileTypeDOC.Name = "chkfileTypeDOC"
        Me.chkfileTypeDOC.Size = New System.Drawing.Size(104, 17)
        Me.chkfileTypeDOC.TabIndex = 131
        Me.chkfileTypeDOC.Text = "Word Templates"
        Me.chkfileTypeDOC.UseVisualStyleBackColor = True
        '
        'chkfileTypeLAY
        '
        Me.chkfileTypeLAY.AutoSize = True
        Me.chkfileTypeLAY.Checked = True
        Me.chkfileTypeLAY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeLAY.Enabled = False
        Me.chkfileTypeLAY.Location = New System.Drawing.Point(39, 72)
        Me.chkfileTypeLAY.Name = "chkfileTypeLAY"
        Me.chkfileTypeLAY.Size = New System.Drawing.Size(101, 17)
        Me.chkfileTypeLAY.TabIndex = 128
        Me.chkfileTypeLAY.Text = "Column Layouts"
        Me.chkfileTypeLAY.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(66, 48)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(394, 36)
        Me.Label3.TabIndex = 114
        Me.Label3.Text = "1) SYNC: Remote databases will receive the current Gallanex Toolkit settings the ne" & _
            "xt time the remote user syncs."
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(375, 452)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 30)
        Me.btnCancel.TabIndex = 154
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(252, 452)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 30)
        Me.btnOK.TabIndex = 153
        Me.btnOK.Text = "Update Now"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmEntitySettingsSyncUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 494)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntitySettingsSyncUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Update Settings"
        Me.pnlCustomTable.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents lblZipFile As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkfileTypeDLY As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeDTB As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeTOOL As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeMATH As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeRULE As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeTPL As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeDOC As System.Windows.Forms.CheckBox
    Friend WithEvents chkfileTypeLAY As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBackUpFile As System.Windows.Forms.Label
End Class
