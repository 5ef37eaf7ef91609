<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdTabControlV11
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
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.TabControl1 = New Gallanex.Common.Classes.CustomControls.TabControlGallanex
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTabText = New System.Windows.Forms.TextBox
        Me.edtTabBackColor = New DevExpress.XtraEditors.ColorPickEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnTabRemove = New DevExpress.XtraEditors.SimpleButton
        Me.btnTabAdd = New DevExpress.XtraEditors.SimpleButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnRight = New DevExpress.XtraEditors.SimpleButton
        Me.btnLeft = New DevExpress.XtraEditors.SimpleButton
        Me.btnBottom = New DevExpress.XtraEditors.SimpleButton
        Me.btnTop = New DevExpress.XtraEditors.SimpleButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboStyle = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkMultiLine = New DevExpress.XtraEditors.CheckEdit
        Me.btnDockRight = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockLeft = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockBottom = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockTop = New DevExpress.XtraEditors.SimpleButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnDockFill = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockNone = New DevExpress.XtraEditors.SimpleButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnPositionNext = New DevExpress.XtraEditors.SimpleButton
        Me.btnPositionBack = New DevExpress.XtraEditors.SimpleButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.chkHideheaders = New DevExpress.XtraEditors.CheckEdit
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnTabAddPickList = New DevExpress.XtraEditors.SimpleButton
        Me.pnlBottonMaster.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        CType(Me.edtTabBackColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMultiLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.chkHideheaders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 370)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(772, 65)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(534, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnOK.TabIndex = 193
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(650, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnCancel.TabIndex = 192
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(25, 55)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RunDesignerWizard = False
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowTabHeader = True
        Me.TabControl1.ShowTabs = True
        Me.TabControl1.Size = New System.Drawing.Size(520, 300)
        Me.TabControl1.TabIndex = 203
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(512, 274)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(512, 274)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(547, 229)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(547, 229)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(29, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 265
        Me.Label6.Text = "Color"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTabText
        '
        Me.txtTabText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTabText.Location = New System.Drawing.Point(64, 59)
        Me.txtTabText.Name = "txtTabText"
        Me.txtTabText.Size = New System.Drawing.Size(124, 21)
        Me.txtTabText.TabIndex = 264
        '
        'edtTabBackColor
        '
        Me.edtTabBackColor.EditValue = System.Drawing.Color.Empty
        Me.edtTabBackColor.Location = New System.Drawing.Point(64, 88)
        Me.edtTabBackColor.Name = "edtTabBackColor"
        Me.edtTabBackColor.Properties.AutoHeight = False
        Me.edtTabBackColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtTabBackColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtTabBackColor.Size = New System.Drawing.Size(124, 23)
        Me.edtTabBackColor.TabIndex = 262
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(324, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 263
        Me.Label4.Text = "Pages"
        '
        'btnTabRemove
        '
        Me.btnTabRemove.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabRemove.Appearance.Options.UseBackColor = True
        Me.btnTabRemove.Location = New System.Drawing.Point(457, 12)
        Me.btnTabRemove.Name = "btnTabRemove"
        Me.btnTabRemove.Size = New System.Drawing.Size(88, 26)
        Me.btnTabRemove.TabIndex = 261
        Me.btnTabRemove.Text = "Remove"
        '
        'btnTabAdd
        '
        Me.btnTabAdd.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabAdd.Appearance.Options.UseBackColor = True
        Me.btnTabAdd.Location = New System.Drawing.Point(366, 12)
        Me.btnTabAdd.Name = "btnTabAdd"
        Me.btnTabAdd.Size = New System.Drawing.Size(85, 26)
        Me.btnTabAdd.TabIndex = 260
        Me.btnTabAdd.Text = "Add"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 259
        Me.Label3.Text = "Caption"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRight
        '
        Me.btnRight.Location = New System.Drawing.Point(152, 230)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(36, 18)
        Me.btnRight.TabIndex = 258
        Me.btnRight.Text = "Right"
        '
        'btnLeft
        '
        Me.btnLeft.Location = New System.Drawing.Point(64, 230)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(37, 18)
        Me.btnLeft.TabIndex = 257
        Me.btnLeft.Text = "Left"
        '
        'btnBottom
        '
        Me.btnBottom.Location = New System.Drawing.Point(64, 247)
        Me.btnBottom.Name = "btnBottom"
        Me.btnBottom.Size = New System.Drawing.Size(124, 17)
        Me.btnBottom.TabIndex = 256
        Me.btnBottom.Text = "Bottom"
        '
        'btnTop
        '
        Me.btnTop.Location = New System.Drawing.Point(64, 214)
        Me.btnTop.Name = "btnTop"
        Me.btnTop.Size = New System.Drawing.Size(124, 17)
        Me.btnTop.TabIndex = 255
        Me.btnTop.Text = "Top"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 218)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 252
        Me.Label1.Text = "Location"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboStyle
        '
        Me.cboStyle.Location = New System.Drawing.Point(64, 181)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStyle.Properties.Items.AddRange(New Object() {"Classic", "Colorfull", "Rounded"})
        Me.cboStyle.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboStyle.Size = New System.Drawing.Size(124, 20)
        Me.cboStyle.TabIndex = 250
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(30, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 251
        Me.Label7.Text = "Style"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkMultiLine
        '
        Me.chkMultiLine.Location = New System.Drawing.Point(64, 156)
        Me.chkMultiLine.Name = "chkMultiLine"
        Me.chkMultiLine.Properties.Caption = "Wrap Headers"
        Me.chkMultiLine.Size = New System.Drawing.Size(102, 20)
        Me.chkMultiLine.TabIndex = 249
        '
        'btnDockRight
        '
        Me.btnDockRight.Location = New System.Drawing.Point(150, 325)
        Me.btnDockRight.Name = "btnDockRight"
        Me.btnDockRight.Size = New System.Drawing.Size(38, 18)
        Me.btnDockRight.TabIndex = 274
        Me.btnDockRight.Text = "Right"
        '
        'btnDockLeft
        '
        Me.btnDockLeft.Location = New System.Drawing.Point(64, 325)
        Me.btnDockLeft.Name = "btnDockLeft"
        Me.btnDockLeft.Size = New System.Drawing.Size(41, 18)
        Me.btnDockLeft.TabIndex = 273
        Me.btnDockLeft.Text = "Left"
        '
        'btnDockBottom
        '
        Me.btnDockBottom.Location = New System.Drawing.Point(64, 342)
        Me.btnDockBottom.Name = "btnDockBottom"
        Me.btnDockBottom.Size = New System.Drawing.Size(124, 17)
        Me.btnDockBottom.TabIndex = 272
        Me.btnDockBottom.Text = "Bottom"
        '
        'btnDockTop
        '
        Me.btnDockTop.Location = New System.Drawing.Point(64, 309)
        Me.btnDockTop.Name = "btnDockTop"
        Me.btnDockTop.Size = New System.Drawing.Size(124, 17)
        Me.btnDockTop.TabIndex = 271
        Me.btnDockTop.Text = "Top"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 291)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 275
        Me.Label5.Text = "Docked"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDockFill
        '
        Me.btnDockFill.Location = New System.Drawing.Point(104, 325)
        Me.btnDockFill.Name = "btnDockFill"
        Me.btnDockFill.Size = New System.Drawing.Size(47, 18)
        Me.btnDockFill.TabIndex = 276
        Me.btnDockFill.Text = "Fill"
        '
        'btnDockNone
        '
        Me.btnDockNone.Location = New System.Drawing.Point(64, 288)
        Me.btnDockNone.Name = "btnDockNone"
        Me.btnDockNone.Size = New System.Drawing.Size(124, 17)
        Me.btnDockNone.TabIndex = 277
        Me.btnDockNone.Text = "No docking"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnTabAddPickList)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.btnPositionNext)
        Me.Panel3.Controls.Add(Me.btnPositionBack)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Controls.Add(Me.btnTabRemove)
        Me.Panel3.Controls.Add(Me.btnTabAdd)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 55)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(558, 315)
        Me.Panel3.TabIndex = 278
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 266
        Me.Label2.Text = "Position"
        '
        'btnPositionNext
        '
        Me.btnPositionNext.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnPositionNext.Appearance.Options.UseBackColor = True
        Me.btnPositionNext.Location = New System.Drawing.Point(118, 12)
        Me.btnPositionNext.Name = "btnPositionNext"
        Me.btnPositionNext.Size = New System.Drawing.Size(50, 26)
        Me.btnPositionNext.TabIndex = 265
        Me.btnPositionNext.Text = ">"
        '
        'btnPositionBack
        '
        Me.btnPositionBack.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnPositionBack.Appearance.Options.UseBackColor = True
        Me.btnPositionBack.Location = New System.Drawing.Point(68, 12)
        Me.btnPositionBack.Name = "btnPositionBack"
        Me.btnPositionBack.Size = New System.Drawing.Size(47, 26)
        Me.btnPositionBack.TabIndex = 264
        Me.btnPositionBack.Text = "<"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkHideheaders)
        Me.Panel4.Controls.Add(Me.cboStyle)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Controls.Add(Me.btnDockNone)
        Me.Panel4.Controls.Add(Me.btnDockBottom)
        Me.Panel4.Controls.Add(Me.btnRight)
        Me.Panel4.Controls.Add(Me.btnDockFill)
        Me.Panel4.Controls.Add(Me.btnLeft)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.btnDockTop)
        Me.Panel4.Controls.Add(Me.chkMultiLine)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.btnBottom)
        Me.Panel4.Controls.Add(Me.btnDockRight)
        Me.Panel4.Controls.Add(Me.btnTop)
        Me.Panel4.Controls.Add(Me.btnDockLeft)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.edtTabBackColor)
        Me.Panel4.Controls.Add(Me.txtTabText)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(558, 55)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(214, 315)
        Me.Panel4.TabIndex = 279
        '
        'chkHideheaders
        '
        Me.chkHideheaders.Location = New System.Drawing.Point(64, 135)
        Me.chkHideheaders.Name = "chkHideheaders"
        Me.chkHideheaders.Properties.Caption = "Hide Headers"
        Me.chkHideheaders.Size = New System.Drawing.Size(102, 20)
        Me.chkHideheaders.TabIndex = 278
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(6, 128)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(211, 1)
        Me.Panel2.TabIndex = 267
        '
        'btnTabAddPickList
        '
        Me.btnTabAddPickList.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabAddPickList.Appearance.Options.UseBackColor = True
        Me.btnTabAddPickList.Location = New System.Drawing.Point(193, 11)
        Me.btnTabAddPickList.Name = "btnTabAddPickList"
        Me.btnTabAddPickList.Size = New System.Drawing.Size(114, 26)
        Me.btnTabAddPickList.TabIndex = 267
        Me.btnTabAddPickList.Text = "Add From PickList"
        '
        'wzdTabControlV11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 435)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "wzdTabControlV11"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tab Control Property"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        CType(Me.edtTabBackColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMultiLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.chkHideheaders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTabText As System.Windows.Forms.TextBox
    Private WithEvents edtTabBackColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTabRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTabAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboStyle As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkMultiLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnDockRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDockFill As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents TabControl1 As Gallanex.Common.Classes.CustomControls.TabControlGallanex
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPositionNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPositionBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkHideheaders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnTabAddPickList As DevExpress.XtraEditors.SimpleButton
End Class
