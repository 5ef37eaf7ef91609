<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySettingsImport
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
        Dim gridexImportTables_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntitySettingsImport))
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
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.grpCustomTable = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.gridexImportTables = New Janus.Windows.GridEX.GridEX
        Me.chkOverwriteExisitingSettings = New System.Windows.Forms.CheckBox
        Me.txtZipFileName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpOptions = New System.Windows.Forms.GroupBox
        Me.chkfileTypeTOOL = New System.Windows.Forms.CheckBox
        Me.pnlCustomTable.SuspendLayout()
        Me.grpCustomTable.SuspendLayout()
        CType(Me.gridexImportTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(542, 538)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 30)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Import"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(665, 538)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 30)
        Me.btnCancel.TabIndex = 1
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
        Me.chkfileTypeDTB.TabIndex = 0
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
        Me.chkfileTypeDLY.TabIndex = 1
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
        Me.chkfileTypeLAY.TabIndex = 2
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
        Me.chkfileTypeRULE.TabIndex = 3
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
        Me.chkfileTypeMATH.TabIndex = 4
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
        Me.chkfileTypeDOC.TabIndex = 5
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
        Me.chkfileTypeTPL.TabIndex = 6
        Me.chkfileTypeTPL.Text = "ACT! Templates"
        Me.chkfileTypeTPL.UseVisualStyleBackColor = True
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
        Me.pnlCustomTable.Controls.Add(Me.btnBrowse)
        Me.pnlCustomTable.Controls.Add(Me.grpCustomTable)
        Me.pnlCustomTable.Controls.Add(Me.txtZipFileName)
        Me.pnlCustomTable.Controls.Add(Me.Label1)
        Me.pnlCustomTable.Controls.Add(Me.Label4)
        Me.pnlCustomTable.Controls.Add(Me.grpOptions)
        Me.pnlCustomTable.Location = New System.Drawing.Point(14, 12)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(768, 508)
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
        Me.pnlCustomTable.Text = "Import custom table settings"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(404, 15)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(73, 23)
        Me.btnBrowse.TabIndex = 153
        Me.btnBrowse.Text = "Select..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'grpCustomTable
        '
        Me.grpCustomTable.BackColor = System.Drawing.Color.Transparent
        Me.grpCustomTable.Controls.Add(Me.Label5)
        Me.grpCustomTable.Controls.Add(Me.Label3)
        Me.grpCustomTable.Controls.Add(Me.gridexImportTables)
        Me.grpCustomTable.Controls.Add(Me.chkOverwriteExisitingSettings)
        Me.grpCustomTable.Enabled = False
        Me.grpCustomTable.Location = New System.Drawing.Point(157, 57)
        Me.grpCustomTable.Name = "grpCustomTable"
        Me.grpCustomTable.Size = New System.Drawing.Size(593, 272)
        Me.grpCustomTable.TabIndex = 0
        Me.grpCustomTable.TabStop = False
        Me.grpCustomTable.Text = "Custom Tables"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(63, 233)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(243, 13)
        Me.Label5.TabIndex = 157
        Me.Label5.Text = "OFF = The exisiting table will be updated."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(63, 218)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(439, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "ON  = The table will be created only if ""New Table Name"" field is populated "
        '
        'gridexImportTables
        '
        Me.gridexImportTables.ColumnAutoResize = True
        gridexImportTables_DesignTimeLayout.LayoutString = resources.GetString("gridexImportTables_DesignTimeLayout.LayoutString")
        Me.gridexImportTables.DesignTimeLayout = gridexImportTables_DesignTimeLayout
        Me.gridexImportTables.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridexImportTables.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.gridexImportTables.GroupByBoxVisible = False
        Me.gridexImportTables.Location = New System.Drawing.Point(14, 20)
        Me.gridexImportTables.Name = "gridexImportTables"
        Me.gridexImportTables.Size = New System.Drawing.Size(573, 150)
        Me.gridexImportTables.TabIndex = 155
        Me.gridexImportTables.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'chkOverwriteExisitingSettings
        '
        Me.chkOverwriteExisitingSettings.AutoSize = True
        Me.chkOverwriteExisitingSettings.Checked = True
        Me.chkOverwriteExisitingSettings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOverwriteExisitingSettings.Location = New System.Drawing.Point(14, 187)
        Me.chkOverwriteExisitingSettings.Name = "chkOverwriteExisitingSettings"
        Me.chkOverwriteExisitingSettings.Size = New System.Drawing.Size(175, 17)
        Me.chkOverwriteExisitingSettings.TabIndex = 8
        Me.chkOverwriteExisitingSettings.Text = "Overwrite existng settings"
        Me.chkOverwriteExisitingSettings.UseVisualStyleBackColor = True
        '
        'txtZipFileName
        '
        Me.txtZipFileName.Location = New System.Drawing.Point(157, 17)
        Me.txtZipFileName.Name = "txtZipFileName"
        Me.txtZipFileName.ReadOnly = True
        Me.txtZipFileName.Size = New System.Drawing.Size(239, 21)
        Me.txtZipFileName.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(14, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "Select zip settings file:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 13)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "Select custom table(s):"
        '
        'grpOptions
        '
        Me.grpOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpOptions.Controls.Add(Me.chkfileTypeDLY)
        Me.grpOptions.Controls.Add(Me.chkfileTypeDTB)
        Me.grpOptions.Controls.Add(Me.chkfileTypeTOOL)
        Me.grpOptions.Controls.Add(Me.chkfileTypeMATH)
        Me.grpOptions.Controls.Add(Me.chkfileTypeRULE)
        Me.grpOptions.Controls.Add(Me.chkfileTypeTPL)
        Me.grpOptions.Controls.Add(Me.chkfileTypeDOC)
        Me.grpOptions.Controls.Add(Me.chkfileTypeLAY)
        Me.grpOptions.Enabled = False
        Me.grpOptions.Location = New System.Drawing.Point(157, 351)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(320, 125)
        Me.grpOptions.TabIndex = 2
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Settings Options"
        '
        'chkfileTypeTOOL
        '
        Me.chkfileTypeTOOL.AutoSize = True
        Me.chkfileTypeTOOL.Checked = True
        Me.chkfileTypeTOOL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfileTypeTOOL.Location = New System.Drawing.Point(187, 95)
        Me.chkfileTypeTOOL.Name = "chkfileTypeTOOL"
        Me.chkfileTypeTOOL.Size = New System.Drawing.Size(69, 17)
        Me.chkfileTypeTOOL.TabIndex = 7
        Me.chkfileTypeTOOL.Text = "Toolbar"
        Me.chkfileTypeTOOL.UseVisualStyleBackColor = True
        '
        'frmEntitySettingsImport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(800, 580)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntitySettingsImport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Settings"
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        Me.grpCustomTable.ResumeLayout(False)
        Me.grpCustomTable.PerformLayout()
        CType(Me.gridexImportTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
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
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkfileTypeTOOL As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents grpCustomTable As System.Windows.Forms.GroupBox
    Friend WithEvents txtZipFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkOverwriteExisitingSettings As System.Windows.Forms.CheckBox
    Friend WithEvents gridexImportTables As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
