<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySettingsImport
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Dim gridexImportTables_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntitySettingsImport))
        Me.btnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.chkfileTypeDTB = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeDLY = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeLAY = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeRULE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeMATH = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeDOC = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeTPL = New DevExpress.XtraEditors.CheckEdit()
        Me.btnBrowse = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.grpCustomTable = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gridexImportTables = New Janus.Windows.GridEX.GridEX()
        Me.chkOverwriteExisitingSettings = New DevExpress.XtraEditors.CheckEdit()
        Me.txtZipFileName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.chkfileTypeRTF = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypePICKLISTS = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeTOOL = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.chkfileTypeDTB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeDLY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeLAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeRULE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeMATH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeDOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeTPL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCustomTable.SuspendLayout()
        CType(Me.gridexImportTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwriteExisitingSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.chkfileTypeRTF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypePICKLISTS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeTOOL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 461)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(768, 65)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(490, 17)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(130, 36)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Import"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(626, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkfileTypeDTB
        '
        Me.chkfileTypeDTB.EditValue = True
        Me.chkfileTypeDTB.Location = New System.Drawing.Point(26, 26)
        Me.chkfileTypeDTB.Name = "chkfileTypeDTB"
        Me.chkfileTypeDTB.Properties.Caption = "Table Structure"
        Me.chkfileTypeDTB.Size = New System.Drawing.Size(114, 19)
        Me.chkfileTypeDTB.TabIndex = 0
        '
        'chkfileTypeDLY
        '
        Me.chkfileTypeDLY.EditValue = True
        Me.chkfileTypeDLY.Location = New System.Drawing.Point(26, 49)
        Me.chkfileTypeDLY.Name = "chkfileTypeDLY"
        Me.chkfileTypeDLY.Properties.Caption = "Data Entry Form"
        Me.chkfileTypeDLY.Size = New System.Drawing.Size(120, 19)
        Me.chkfileTypeDLY.TabIndex = 1
        '
        'chkfileTypeLAY
        '
        Me.chkfileTypeLAY.EditValue = True
        Me.chkfileTypeLAY.Location = New System.Drawing.Point(26, 72)
        Me.chkfileTypeLAY.Name = "chkfileTypeLAY"
        Me.chkfileTypeLAY.Properties.Caption = "Column Layouts"
        Me.chkfileTypeLAY.Size = New System.Drawing.Size(118, 19)
        Me.chkfileTypeLAY.TabIndex = 2
        '
        'chkfileTypeRULE
        '
        Me.chkfileTypeRULE.EditValue = True
        Me.chkfileTypeRULE.Location = New System.Drawing.Point(26, 95)
        Me.chkfileTypeRULE.Name = "chkfileTypeRULE"
        Me.chkfileTypeRULE.Properties.Caption = "Color Rules"
        Me.chkfileTypeRULE.Size = New System.Drawing.Size(92, 19)
        Me.chkfileTypeRULE.TabIndex = 3
        '
        'chkfileTypeMATH
        '
        Me.chkfileTypeMATH.EditValue = True
        Me.chkfileTypeMATH.Location = New System.Drawing.Point(187, 26)
        Me.chkfileTypeMATH.Name = "chkfileTypeMATH"
        Me.chkfileTypeMATH.Properties.Caption = "Math Functions"
        Me.chkfileTypeMATH.Size = New System.Drawing.Size(110, 19)
        Me.chkfileTypeMATH.TabIndex = 4
        '
        'chkfileTypeDOC
        '
        Me.chkfileTypeDOC.EditValue = True
        Me.chkfileTypeDOC.Location = New System.Drawing.Point(187, 49)
        Me.chkfileTypeDOC.Name = "chkfileTypeDOC"
        Me.chkfileTypeDOC.Properties.Caption = "Word Templates"
        Me.chkfileTypeDOC.Size = New System.Drawing.Size(119, 19)
        Me.chkfileTypeDOC.TabIndex = 5
        '
        'chkfileTypeTPL
        '
        Me.chkfileTypeTPL.EditValue = True
        Me.chkfileTypeTPL.Location = New System.Drawing.Point(363, 51)
        Me.chkfileTypeTPL.Name = "chkfileTypeTPL"
        Me.chkfileTypeTPL.Properties.Caption = "ACT! Templates"
        Me.chkfileTypeTPL.Size = New System.Drawing.Size(117, 19)
        Me.chkfileTypeTPL.TabIndex = 8
        '
        'btnBrowse
        '
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrowse.Location = New System.Drawing.Point(720, 24)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 153
        Me.btnBrowse.Text = "..."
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
        Me.grpCustomTable.Location = New System.Drawing.Point(78, 73)
        Me.grpCustomTable.Name = "grpCustomTable"
        Me.grpCustomTable.Size = New System.Drawing.Size(672, 237)
        Me.grpCustomTable.TabIndex = 0
        Me.grpCustomTable.TabStop = False
        Me.grpCustomTable.Text = "Custom Tables"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(211, 206)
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
        Me.Label3.Location = New System.Drawing.Point(211, 190)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(438, 13)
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
        Me.gridexImportTables.Size = New System.Drawing.Size(652, 150)
        Me.gridexImportTables.TabIndex = 155
        Me.gridexImportTables.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'chkOverwriteExisitingSettings
        '
        Me.chkOverwriteExisitingSettings.EditValue = True
        Me.chkOverwriteExisitingSettings.Location = New System.Drawing.Point(14, 187)
        Me.chkOverwriteExisitingSettings.Name = "chkOverwriteExisitingSettings"
        Me.chkOverwriteExisitingSettings.Properties.Caption = "Overwrite existng settings"
        Me.chkOverwriteExisitingSettings.Size = New System.Drawing.Size(175, 19)
        Me.chkOverwriteExisitingSettings.TabIndex = 8
        '
        'txtZipFileName
        '
        Me.txtZipFileName.Location = New System.Drawing.Point(78, 26)
        Me.txtZipFileName.Name = "txtZipFileName"
        Me.txtZipFileName.ReadOnly = True
        Me.txtZipFileName.Size = New System.Drawing.Size(625, 21)
        Me.txtZipFileName.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(15, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "Zip file:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(11, 116)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "Table(s):"
        '
        'grpOptions
        '
        Me.grpOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpOptions.Controls.Add(Me.chkfileTypeRTF)
        Me.grpOptions.Controls.Add(Me.chkfileTypePICKLISTS)
        Me.grpOptions.Controls.Add(Me.chkfileTypeDLY)
        Me.grpOptions.Controls.Add(Me.chkfileTypeDTB)
        Me.grpOptions.Controls.Add(Me.chkfileTypeTOOL)
        Me.grpOptions.Controls.Add(Me.chkfileTypeMATH)
        Me.grpOptions.Controls.Add(Me.chkfileTypeRULE)
        Me.grpOptions.Controls.Add(Me.chkfileTypeTPL)
        Me.grpOptions.Controls.Add(Me.chkfileTypeDOC)
        Me.grpOptions.Controls.Add(Me.chkfileTypeLAY)
        Me.grpOptions.Enabled = False
        Me.grpOptions.Location = New System.Drawing.Point(78, 321)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(672, 125)
        Me.grpOptions.TabIndex = 1
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Settings Options"
        '
        'chkfileTypeRTF
        '
        Me.chkfileTypeRTF.EditValue = True
        Me.chkfileTypeRTF.Location = New System.Drawing.Point(187, 74)
        Me.chkfileTypeRTF.Name = "chkfileTypeRTF"
        Me.chkfileTypeRTF.Properties.Caption = "Memo Templates"
        Me.chkfileTypeRTF.Size = New System.Drawing.Size(119, 19)
        Me.chkfileTypeRTF.TabIndex = 6
        '
        'chkfileTypePICKLISTS
        '
        Me.chkfileTypePICKLISTS.EditValue = True
        Me.chkfileTypePICKLISTS.Location = New System.Drawing.Point(363, 26)
        Me.chkfileTypePICKLISTS.Name = "chkfileTypePICKLISTS"
        Me.chkfileTypePICKLISTS.Properties.Caption = "Pick Lists"
        Me.chkfileTypePICKLISTS.Size = New System.Drawing.Size(69, 19)
        Me.chkfileTypePICKLISTS.TabIndex = 7
        '
        'chkfileTypeTOOL
        '
        Me.chkfileTypeTOOL.EditValue = True
        Me.chkfileTypeTOOL.Location = New System.Drawing.Point(363, 74)
        Me.chkfileTypeTOOL.Name = "chkfileTypeTOOL"
        Me.chkfileTypeTOOL.Properties.Caption = "Toolbar"
        Me.chkfileTypeTOOL.Size = New System.Drawing.Size(69, 19)
        Me.chkfileTypeTOOL.TabIndex = 9
        '
        'frmEntitySettingsImport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(768, 526)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.grpCustomTable)
        Me.Controls.Add(Me.txtZipFileName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.grpOptions)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmEntitySettingsImport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Settings"
        Me.Controls.SetChildIndex(Me.grpOptions, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtZipFileName, 0)
        Me.Controls.SetChildIndex(Me.grpCustomTable, 0)
        Me.Controls.SetChildIndex(Me.btnBrowse, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.chkfileTypeDTB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeDLY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeLAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeRULE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeMATH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeDOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeTPL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCustomTable.ResumeLayout(False)
        Me.grpCustomTable.PerformLayout()
        CType(Me.gridexImportTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwriteExisitingSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.chkfileTypeRTF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypePICKLISTS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeTOOL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents chkfileTypeDTB As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeDLY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeLAY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeRULE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeMATH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeDOC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeTPL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkfileTypeTOOL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents grpCustomTable As System.Windows.Forms.GroupBox
    Friend WithEvents txtZipFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkOverwriteExisitingSettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gridexImportTables As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkfileTypePICKLISTS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeRTF As DevExpress.XtraEditors.CheckEdit
End Class
