Imports Gallanex.Common.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySettingsSyncUpdate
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
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.lblBackUpFile = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblZipFile = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkfileTypeDLY = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeDTB = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeTOOL = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeMATH = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeRULE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeTPL = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeDOC = New DevExpress.XtraEditors.CheckEdit()
        Me.chkfileTypeLAY = New DevExpress.XtraEditors.CheckEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlCustomTable.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkfileTypeDLY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeDTB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeTOOL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeMATH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeRULE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeTPL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeDOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeLAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 393)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(504, 65)
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.Controls.Add(Me.lblBackUpFile)
        Me.pnlCustomTable.Controls.Add(Me.Label2)
        Me.pnlCustomTable.Controls.Add(Me.Label1)
        Me.pnlCustomTable.Controls.Add(Me.lblZipFile)
        Me.pnlCustomTable.Controls.Add(Me.GroupBox1)
        Me.pnlCustomTable.Controls.Add(Me.Label3)
        Me.pnlCustomTable.Location = New System.Drawing.Point(12, 5)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(480, 372)
        '
        '
        '
        Me.pnlCustomTable.Style.BackColorGradientAngle = 90
        Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderBottomWidth = 1
        Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderLeftWidth = 1
        Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderRightWidth = 1
        Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderTopWidth = 1
        Me.pnlCustomTable.Style.CornerDiameter = 4
        Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 155
        Me.pnlCustomTable.Text = "Update Settings Options"
        '
        'lblBackUpFile
        '
        Me.lblBackUpFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackUpFile.ForeColor = System.Drawing.Color.Maroon
        Me.lblBackUpFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBackUpFile.Location = New System.Drawing.Point(8, 304)
        Me.lblBackUpFile.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblBackUpFile.Name = "lblBackUpFile"
        Me.lblBackUpFile.Size = New System.Drawing.Size(467, 61)
        Me.lblBackUpFile.TabIndex = 118
        Me.lblBackUpFile.Text = "backup"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(66, 83)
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
        Me.Label1.Location = New System.Drawing.Point(8, 0)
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
        Me.lblZipFile.Location = New System.Drawing.Point(2, 276)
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
        Me.GroupBox1.Location = New System.Drawing.Point(69, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 125)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings Options"
        '
        'chkfileTypeDLY
        '
        Me.chkfileTypeDLY.EditValue = True
        Me.chkfileTypeDLY.Enabled = False
        Me.chkfileTypeDLY.Location = New System.Drawing.Point(39, 49)
        Me.chkfileTypeDLY.Name = "chkfileTypeDLY"
        Me.chkfileTypeDLY.Properties.Caption = "Data Entry Form"
        Me.chkfileTypeDLY.Size = New System.Drawing.Size(102, 19)
        Me.chkfileTypeDLY.TabIndex = 127
        '
        'chkfileTypeDTB
        '
        Me.chkfileTypeDTB.EditValue = True
        Me.chkfileTypeDTB.Enabled = False
        Me.chkfileTypeDTB.Location = New System.Drawing.Point(39, 26)
        Me.chkfileTypeDTB.Name = "chkfileTypeDTB"
        Me.chkfileTypeDTB.Properties.Caption = "Table Structure"
        Me.chkfileTypeDTB.Size = New System.Drawing.Size(99, 19)
        Me.chkfileTypeDTB.TabIndex = 126
        '
        'chkfileTypeTOOL
        '
        Me.chkfileTypeTOOL.EditValue = True
        Me.chkfileTypeTOOL.Enabled = False
        Me.chkfileTypeTOOL.Location = New System.Drawing.Point(205, 95)
        Me.chkfileTypeTOOL.Name = "chkfileTypeTOOL"
        Me.chkfileTypeTOOL.Properties.Caption = "Toolbar"
        Me.chkfileTypeTOOL.Size = New System.Drawing.Size(62, 19)
        Me.chkfileTypeTOOL.TabIndex = 133
        '
        'chkfileTypeMATH
        '
        Me.chkfileTypeMATH.EditValue = True
        Me.chkfileTypeMATH.Enabled = False
        Me.chkfileTypeMATH.Location = New System.Drawing.Point(205, 26)
        Me.chkfileTypeMATH.Name = "chkfileTypeMATH"
        Me.chkfileTypeMATH.Properties.Caption = "Math Functions"
        Me.chkfileTypeMATH.Size = New System.Drawing.Size(99, 19)
        Me.chkfileTypeMATH.TabIndex = 130
        '
        'chkfileTypeRULE
        '
        Me.chkfileTypeRULE.EditValue = True
        Me.chkfileTypeRULE.Enabled = False
        Me.chkfileTypeRULE.Location = New System.Drawing.Point(39, 95)
        Me.chkfileTypeRULE.Name = "chkfileTypeRULE"
        Me.chkfileTypeRULE.Properties.Caption = "Color Rules"
        Me.chkfileTypeRULE.Size = New System.Drawing.Size(80, 19)
        Me.chkfileTypeRULE.TabIndex = 129
        '
        'chkfileTypeTPL
        '
        Me.chkfileTypeTPL.EditValue = True
        Me.chkfileTypeTPL.Enabled = False
        Me.chkfileTypeTPL.Location = New System.Drawing.Point(205, 72)
        Me.chkfileTypeTPL.Name = "chkfileTypeTPL"
        Me.chkfileTypeTPL.Properties.Caption = "ACT! Templates"
        Me.chkfileTypeTPL.Size = New System.Drawing.Size(102, 19)
        Me.chkfileTypeTPL.TabIndex = 132
        '
        'chkfileTypeDOC
        '
        Me.chkfileTypeDOC.EditValue = True
        Me.chkfileTypeDOC.Enabled = False
        Me.chkfileTypeDOC.Location = New System.Drawing.Point(205, 49)
        Me.chkfileTypeDOC.Name = "chkfileTypeDOC"
        Me.chkfileTypeDOC.Properties.Caption = "Word Templates"
        Me.chkfileTypeDOC.Size = New System.Drawing.Size(104, 19)
        Me.chkfileTypeDOC.TabIndex = 131
        '
        'chkfileTypeLAY
        '
        Me.chkfileTypeLAY.EditValue = True
        Me.chkfileTypeLAY.Enabled = False
        Me.chkfileTypeLAY.Location = New System.Drawing.Point(39, 72)
        Me.chkfileTypeLAY.Name = "chkfileTypeLAY"
        Me.chkfileTypeLAY.Properties.Caption = "Column Layouts"
        Me.chkfileTypeLAY.Size = New System.Drawing.Size(101, 19)
        Me.chkfileTypeLAY.TabIndex = 128
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(66, 33)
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
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(362, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 154
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(226, 17)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(130, 36)
        Me.btnOK.TabIndex = 153
        Me.btnOK.Text = "Update Now"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmEntitySettingsSyncUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 458)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Name = "frmEntitySettingsSyncUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Update Settings"
        Me.Controls.SetChildIndex(Me.pnlCustomTable, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlCustomTable.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.chkfileTypeDLY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeDTB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeTOOL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeMATH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeRULE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeTPL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeDOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeLAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents lblZipFile As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkfileTypeDLY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeDTB As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeTOOL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeMATH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeRULE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeTPL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeDOC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeLAY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBackUpFile As System.Windows.Forms.Label
End Class
