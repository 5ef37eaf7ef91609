<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdOpportunityButtons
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
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnImageRemove = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtButtonText = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlProductDescription = New System.Windows.Forms.Panel()
        Me.chkOpenEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.numPrice = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numCost = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numDiscount = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numQuantity = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboStage = New Janus.Windows.EditControls.UIComboBox()
        Me.cboProcess = New Janus.Windows.EditControls.UIComboBox()
        Me.txtName = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.cboProducts = New Janus.Windows.EditControls.UIComboBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkAddProduct = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlProductDescription.SuspendLayout()
        CType(Me.numQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.ButtonOK)
        Me.pnlBottonMaster.Controls.Add(Me.ButtonCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 395)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(391, 55)
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(173, 13)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(100, 30)
        Me.ButtonOK.TabIndex = 11
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        AddHandler Me.ButtonOK.Click, AddressOf Me.ButtonOK_Click_1
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(279, 13)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 12
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(53, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 257
        Me.Label9.Text = "Image:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(44, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 256
        Me.Label7.Text = "Preview:"
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(260, 116)
        Me.btnImageRemove.Name = "btnImageRemove"
        Me.btnImageRemove.Size = New System.Drawing.Size(83, 26)
        Me.btnImageRemove.TabIndex = 255
        Me.btnImageRemove.Text = "Remove"
        Me.btnImageRemove.UseVisualStyleBackColor = True
        '
        'uiBtnDesign
        '
        Me.uiBtnDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnDesign.ImageOptions.ImageIndex = 2
        Me.uiBtnDesign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDesign.Location = New System.Drawing.Point(97, 21)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(157, 37)
        Me.uiBtnDesign.TabIndex = 254
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(97, 116)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(157, 26)
        Me.btnImage.TabIndex = 253
        Me.btnImage.Text = "Select Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'txtButtonText
        '
        Me.txtButtonText.AlignLabel = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtButtonText.AlignText = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.BackGroundColor = System.Drawing.Color.White
        Me.txtButtonText.BorderColor = System.Drawing.Color.DarkGray
        Me.txtButtonText.BorderSize = 1
        Me.txtButtonText.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtButtonText.CornerDiameter = 4
        Me.txtButtonText.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtButtonText.DateValue = New Date(CType(0, Long))
        Me.txtButtonText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.FontColor = System.Drawing.Color.Black
        Me.txtButtonText.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.hasPickList = False
        Me.txtButtonText.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtButtonText.isReadOnly = False
        Me.txtButtonText.LabelText = Nothing
        Me.txtButtonText.LabelWidth = 90
        Me.txtButtonText.LayoutFieldText = ""
        Me.txtButtonText.LayoutLabelText = ""
        Me.txtButtonText.Location = New System.Drawing.Point(97, 81)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(157, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 252
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.UseSystemPasswordChar = False
        Me.txtButtonText.Value = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(61, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 251
        Me.Label5.Text = "Text:"
        '
        'pnlProductDescription
        '
        Me.pnlProductDescription.Controls.Add(Me.chkOpenEdit)
        Me.pnlProductDescription.Controls.Add(Me.numPrice)
        Me.pnlProductDescription.Controls.Add(Me.numCost)
        Me.pnlProductDescription.Controls.Add(Me.numDiscount)
        Me.pnlProductDescription.Controls.Add(Me.numQuantity)
        Me.pnlProductDescription.Controls.Add(Me.Label4)
        Me.pnlProductDescription.Controls.Add(Me.Label3)
        Me.pnlProductDescription.Controls.Add(Me.Label2)
        Me.pnlProductDescription.Controls.Add(Me.Label1)
        Me.pnlProductDescription.Enabled = False
        Me.pnlProductDescription.Location = New System.Drawing.Point(97, 252)
        Me.pnlProductDescription.Name = "pnlProductDescription"
        Me.pnlProductDescription.Size = New System.Drawing.Size(259, 126)
        Me.pnlProductDescription.TabIndex = 262
        '
        'chkOpenEdit
        '
        Me.chkOpenEdit.Location = New System.Drawing.Point(102, 101)
        Me.chkOpenEdit.Name = "chkOpenEdit"
        Me.chkOpenEdit.Size = New System.Drawing.Size(73, 19)
        Me.chkOpenEdit.TabIndex = 229
        '
        'numPrice
        '
        Me.numPrice.Location = New System.Drawing.Point(102, 52)
        Me.numPrice.Name = "numPrice"
        Me.numPrice.Size = New System.Drawing.Size(100, 21)
        Me.numPrice.TabIndex = 2
        Me.numPrice.Text = "0.00"
        Me.numPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numCost
        '
        Me.numCost.Location = New System.Drawing.Point(102, 30)
        Me.numCost.Name = "numCost"
        Me.numCost.Size = New System.Drawing.Size(100, 21)
        Me.numCost.TabIndex = 1
        Me.numCost.Text = "0.00"
        Me.numCost.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numDiscount
        '
        Me.numDiscount.Location = New System.Drawing.Point(102, 74)
        Me.numDiscount.Name = "numDiscount"
        Me.numDiscount.Size = New System.Drawing.Size(100, 21)
        Me.numDiscount.TabIndex = 3
        Me.numDiscount.Text = "0.00"
        Me.numDiscount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numQuantity
        '
        Me.numQuantity.Location = New System.Drawing.Point(102, 8)
        Me.numQuantity.Name = "numQuantity"
        Me.numQuantity.Size = New System.Drawing.Size(100, 21)
        Me.numQuantity.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 18)
        Me.Label4.TabIndex = 228
        Me.Label4.Text = "Discount"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 18)
        Me.Label3.TabIndex = 227
        Me.Label3.Text = "Price"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 18)
        Me.Label2.TabIndex = 226
        Me.Label2.Text = "Cost"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 18)
        Me.Label1.TabIndex = 225
        Me.Label1.Text = "Quantity"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboStage
        '
        Me.cboStage.DisplayMember = "Name"
        Me.cboStage.Location = New System.Drawing.Point(233, 188)
        Me.cboStage.Name = "cboStage"
        Me.cboStage.Size = New System.Drawing.Size(131, 21)
        Me.cboStage.TabIndex = 259
        '
        'cboProcess
        '
        Me.cboProcess.DisplayMember = "Name"
        Me.cboProcess.Location = New System.Drawing.Point(97, 188)
        Me.cboProcess.Name = "cboProcess"
        Me.cboProcess.Size = New System.Drawing.Size(132, 21)
        Me.cboProcess.TabIndex = 258
        '
        'txtName
        '
        Me.txtName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.BackGroundColor = System.Drawing.Color.White
        Me.txtName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtName.BorderSize = 1
        Me.txtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtName.CornerDiameter = 4
        Me.txtName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtName.DateValue = New Date(CType(0, Long))
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.FontColor = System.Drawing.Color.Black
        Me.txtName.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.hasPickList = False
        Me.txtName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtName.isReadOnly = False
        Me.txtName.LabelText = Nothing
        Me.txtName.LabelWidth = 90
        Me.txtName.LayoutFieldText = ""
        Me.txtName.LayoutLabelText = ""
        Me.txtName.Location = New System.Drawing.Point(97, 161)
        Me.txtName.MultiLine = False
        Me.txtName.Name = "txtName"
        Me.txtName.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtName.ShowLabel = False
        Me.txtName.Size = New System.Drawing.Size(267, 21)
        Me.txtName.SoftenUnFocus = True
        Me.txtName.TabIndex = 261
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.UseSystemPasswordChar = False
        Me.txtName.Value = ""
        '
        'cboProducts
        '
        Me.cboProducts.Enabled = False
        Me.cboProducts.Location = New System.Drawing.Point(199, 225)
        Me.cboProducts.Name = "cboProducts"
        Me.cboProducts.Size = New System.Drawing.Size(165, 21)
        Me.cboProducts.TabIndex = 260
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(16, 164)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(78, 18)
        Me.lblText.TabIndex = 263
        Me.lblText.Text = "Name:"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 18)
        Me.Label6.TabIndex = 264
        Me.Label6.Text = "Stage:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAddProduct
        '
        Me.chkAddProduct.Location = New System.Drawing.Point(97, 227)
        Me.chkAddProduct.Name = "chkAddProduct"
        Me.chkAddProduct.Size = New System.Drawing.Size(85, 19)
        Me.chkAddProduct.TabIndex = 230
        '
        'wzdOpportunityButtons
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(391, 450)
        Me.Controls.Add(Me.chkAddProduct)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pnlProductDescription)
        Me.Controls.Add(Me.cboStage)
        Me.Controls.Add(Me.cboProcess)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cboProducts)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnImageRemove)
        Me.Controls.Add(Me.uiBtnDesign)
        Me.Controls.Add(Me.btnImage)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label5)
        Me.Name = "wzdOpportunityButtons"
        Me.Text = "Opportunity Property"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.Controls.SetChildIndex(Me.btnImage, 0)
        Me.Controls.SetChildIndex(Me.uiBtnDesign, 0)
        Me.Controls.SetChildIndex(Me.btnImageRemove, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.lblText, 0)
        Me.Controls.SetChildIndex(Me.cboProducts, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.cboProcess, 0)
        Me.Controls.SetChildIndex(Me.cboStage, 0)
        Me.Controls.SetChildIndex(Me.pnlProductDescription, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.chkAddProduct, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlProductDescription.ResumeLayout(False)
        Me.pnlProductDescription.PerformLayout()
        CType(Me.numQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnImageRemove As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents txtButtonText As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlProductDescription As System.Windows.Forms.Panel
    Friend WithEvents chkOpenEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents numPrice As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numCost As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numDiscount As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numQuantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboStage As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboProcess As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtName As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents cboProducts As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkAddProduct As DevExpress.XtraEditors.CheckEdit
End Class
