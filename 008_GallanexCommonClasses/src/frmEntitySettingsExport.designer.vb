<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntitySettingsExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntitySettingsExport))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkfileTypeDTB = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeDLY = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeLAY = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeRULE = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeMATH = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeDOC = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeTPL = New DevExpress.XtraEditors.CheckEdit
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chklstCustomTable = New System.Windows.Forms.CheckedListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkfileTypePICKLISTS = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeTOOL = New DevExpress.XtraEditors.CheckEdit
        Me.grpBoxPassword = New System.Windows.Forms.GroupBox
        Me.txtPassword1 = New System.Windows.Forms.TextBox
        Me.txtPassword2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkPassWordProtectFile = New DevExpress.XtraEditors.CheckEdit
        Me.chkfileTypeRTF = New DevExpress.XtraEditors.CheckEdit
        CType(Me.chkfileTypeDTB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeDLY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeLAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeRULE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeMATH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeDOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeTPL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCustomTable.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkfileTypePICKLISTS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeTOOL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxPassword.SuspendLayout()
        CType(Me.chkPassWordProtectFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfileTypeRTF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(271, 538)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 30)
        Me.btnOK.TabIndex = 1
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
        Me.btnCancel.TabIndex = 2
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
        Me.chkfileTypeMATH.TabIndex = 5
        '
        'chkfileTypeDOC
        '
        Me.chkfileTypeDOC.EditValue = True
        Me.chkfileTypeDOC.Location = New System.Drawing.Point(187, 49)
        Me.chkfileTypeDOC.Name = "chkfileTypeDOC"
        Me.chkfileTypeDOC.Properties.Caption = "Word Templates"
        Me.chkfileTypeDOC.Size = New System.Drawing.Size(119, 19)
        Me.chkfileTypeDOC.TabIndex = 6
        '
        'chkfileTypeTPL
        '
        Me.chkfileTypeTPL.EditValue = True
        Me.chkfileTypeTPL.Location = New System.Drawing.Point(187, 96)
        Me.chkfileTypeTPL.Name = "chkfileTypeTPL"
        Me.chkfileTypeTPL.Properties.Caption = "ACT! Templates"
        Me.chkfileTypeTPL.Size = New System.Drawing.Size(117, 19)
        Me.chkfileTypeTPL.TabIndex = 8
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
        Me.pnlCustomTable.TabIndex = 0
        Me.pnlCustomTable.Text = "Export custom table settings"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(168, 119)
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
        Me.chklstCustomTable.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(162, 434)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(301, 46)
        Me.Label5.TabIndex = 5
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
        Me.Label3.TabIndex = 4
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
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Select custom table(s):"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkfileTypeRTF)
        Me.GroupBox1.Controls.Add(Me.chkfileTypePICKLISTS)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeDLY)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeDTB)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeTOOL)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeMATH)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeRULE)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeTPL)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeDOC)
        Me.GroupBox1.Controls.Add(Me.chkfileTypeLAY)
        Me.GroupBox1.Location = New System.Drawing.Point(157, 217)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 146)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings Options"
        '
        'chkfileTypePICKLISTS
        '
        Me.chkfileTypePICKLISTS.EditValue = True
        Me.chkfileTypePICKLISTS.Location = New System.Drawing.Point(26, 119)
        Me.chkfileTypePICKLISTS.Name = "chkfileTypePICKLISTS"
        Me.chkfileTypePICKLISTS.Properties.Caption = "Pick Lists"
        Me.chkfileTypePICKLISTS.Size = New System.Drawing.Size(69, 19)
        Me.chkfileTypePICKLISTS.TabIndex = 4
        '
        'chkfileTypeTOOL
        '
        Me.chkfileTypeTOOL.EditValue = True
        Me.chkfileTypeTOOL.Location = New System.Drawing.Point(187, 119)
        Me.chkfileTypeTOOL.Name = "chkfileTypeTOOL"
        Me.chkfileTypeTOOL.Properties.Caption = "Toolbar"
        Me.chkfileTypeTOOL.Size = New System.Drawing.Size(69, 19)
        Me.chkfileTypeTOOL.TabIndex = 9
        '
        'grpBoxPassword
        '
        Me.grpBoxPassword.BackColor = System.Drawing.Color.Transparent
        Me.grpBoxPassword.Controls.Add(Me.txtPassword1)
        Me.grpBoxPassword.Controls.Add(Me.txtPassword2)
        Me.grpBoxPassword.Controls.Add(Me.Label1)
        Me.grpBoxPassword.Controls.Add(Me.Label2)
        Me.grpBoxPassword.Enabled = False
        Me.grpBoxPassword.Location = New System.Drawing.Point(157, 126)
        Me.grpBoxPassword.Name = "grpBoxPassword"
        Me.grpBoxPassword.Size = New System.Drawing.Size(320, 81)
        Me.grpBoxPassword.TabIndex = 1
        Me.grpBoxPassword.TabStop = False
        Me.grpBoxPassword.Text = "        Password"
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(100, 23)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(207, 21)
        Me.txtPassword1.TabIndex = 0
        Me.txtPassword1.UseSystemPasswordChar = True
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(100, 47)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(207, 21)
        Me.txtPassword2.TabIndex = 1
        Me.txtPassword2.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Confirm:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Password:"
        '
        'chkPassWordProtectFile
        '
        Me.chkPassWordProtectFile.Location = New System.Drawing.Point(27, 148)
        Me.chkPassWordProtectFile.Name = "chkPassWordProtectFile"
        Me.chkPassWordProtectFile.Properties.Caption = "Password protect"
        Me.chkPassWordProtectFile.Size = New System.Drawing.Size(124, 19)
        Me.chkPassWordProtectFile.TabIndex = 0
        '
        'chkfileTypeRTF
        '
        Me.chkfileTypeRTF.EditValue = True
        Me.chkfileTypeRTF.Location = New System.Drawing.Point(188, 72)
        Me.chkfileTypeRTF.Name = "chkfileTypeRTF"
        Me.chkfileTypeRTF.Properties.Caption = "Memo Templates"
        Me.chkfileTypeRTF.Size = New System.Drawing.Size(119, 19)
        Me.chkfileTypeRTF.TabIndex = 7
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
        CType(Me.chkfileTypeDTB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeDLY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeLAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeRULE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeMATH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeDOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeTPL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.chkfileTypePICKLISTS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeTOOL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxPassword.ResumeLayout(False)
        Me.grpBoxPassword.PerformLayout()
        CType(Me.chkPassWordProtectFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfileTypeRTF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkfileTypeDTB As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeDLY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeLAY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeRULE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeMATH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeDOC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeTPL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxPassword As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkPassWordProtectFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeTOOL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chklstCustomTable As System.Windows.Forms.CheckedListBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkfileTypePICKLISTS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkfileTypeRTF As DevExpress.XtraEditors.CheckEdit
End Class
