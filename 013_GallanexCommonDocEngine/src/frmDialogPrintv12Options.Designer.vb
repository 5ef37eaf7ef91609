<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogPrintv12Options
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAdjPrice = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtPrice = New System.Windows.Forms.TextBox()
        Me.txtDiscount = New System.Windows.Forms.TextBox()
        Me.txtCost = New System.Windows.Forms.TextBox()
        Me.txtQuantity = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboFieldList = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlFormatting = New DevExpress.XtraEditors.GroupControl()
        Me.pnlOrder = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboDocumentOrderList = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.cboOppField = New System.Windows.Forms.ComboBox()
        Me.cboGroupField = New System.Windows.Forms.ComboBox()
        Me.cboCompanyField = New System.Windows.Forms.ComboBox()
        Me.cboContactField = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.pnlFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFormatting.SuspendLayout()
        CType(Me.pnlOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOrder.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 305)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(720, 65)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(442, 17)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(130, 36)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(16, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "AdjPrice"
        '
        'txtAdjPrice
        '
        Me.txtAdjPrice.Location = New System.Drawing.Point(64, 36)
        Me.txtAdjPrice.Name = "txtAdjPrice"
        Me.txtAdjPrice.Size = New System.Drawing.Size(90, 21)
        Me.txtAdjPrice.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(578, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(31, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Total"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(32, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Price"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(173, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Quantity"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(193, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Cost"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(174, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Discount"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(61, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(248, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Use these format strings to over-ride the default ."
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(64, 66)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(90, 21)
        Me.txtTotal.TabIndex = 1
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(64, 95)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(90, 21)
        Me.txtPrice.TabIndex = 2
        '
        'txtDiscount
        '
        Me.txtDiscount.Location = New System.Drawing.Point(225, 36)
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.Size = New System.Drawing.Size(90, 21)
        Me.txtDiscount.TabIndex = 3
        '
        'txtCost
        '
        Me.txtCost.Location = New System.Drawing.Point(225, 66)
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(90, 21)
        Me.txtCost.TabIndex = 4
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(225, 95)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(90, 21)
        Me.txtQuantity.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(23, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Order:"
        '
        'cboFieldList
        '
        Me.cboFieldList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldList.FormattingEnabled = True
        Me.cboFieldList.Location = New System.Drawing.Point(64, 36)
        Me.cboFieldList.Name = "cboFieldList"
        Me.cboFieldList.Size = New System.Drawing.Size(251, 21)
        Me.cboFieldList.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(61, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(230, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Use this field to set the product printing order."
        '
        'pnlFormatting
        '
        Me.pnlFormatting.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlFormatting.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlFormatting.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlFormatting.Appearance.Options.UseBackColor = True
        Me.pnlFormatting.Appearance.Options.UseBorderColor = True
        Me.pnlFormatting.Controls.Add(Me.txtPrice)
        Me.pnlFormatting.Controls.Add(Me.Label8)
        Me.pnlFormatting.Controls.Add(Me.txtQuantity)
        Me.pnlFormatting.Controls.Add(Me.Label4)
        Me.pnlFormatting.Controls.Add(Me.txtTotal)
        Me.pnlFormatting.Controls.Add(Me.Label1)
        Me.pnlFormatting.Controls.Add(Me.txtAdjPrice)
        Me.pnlFormatting.Controls.Add(Me.txtDiscount)
        Me.pnlFormatting.Controls.Add(Me.Label5)
        Me.pnlFormatting.Controls.Add(Me.txtCost)
        Me.pnlFormatting.Controls.Add(Me.Label6)
        Me.pnlFormatting.Controls.Add(Me.Label3)
        Me.pnlFormatting.Controls.Add(Me.Label2)
        Me.pnlFormatting.Location = New System.Drawing.Point(20, 20)
        Me.pnlFormatting.Name = "pnlFormatting"
        Me.pnlFormatting.Size = New System.Drawing.Size(336, 142)
        Me.pnlFormatting.TabIndex = 0
        Me.pnlFormatting.Text = "Formatting"
        '
        'pnlOrder
        '
        Me.pnlOrder.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlOrder.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlOrder.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlOrder.Appearance.Options.UseBackColor = True
        Me.pnlOrder.Appearance.Options.UseBorderColor = True
        Me.pnlOrder.Controls.Add(Me.Label9)
        Me.pnlOrder.Controls.Add(Me.cboFieldList)
        Me.pnlOrder.Controls.Add(Me.Label7)
        Me.pnlOrder.Location = New System.Drawing.Point(20, 168)
        Me.pnlOrder.Name = "pnlOrder"
        Me.pnlOrder.Size = New System.Drawing.Size(336, 121)
        Me.pnlOrder.TabIndex = 169
        Me.pnlOrder.Text = "Print Order"
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Appearance.Options.UseBorderColor = True
        Me.GroupControl1.Controls.Add(Me.Label10)
        Me.GroupControl1.Controls.Add(Me.cboDocumentOrderList)
        Me.GroupControl1.Controls.Add(Me.Label11)
        Me.GroupControl1.Location = New System.Drawing.Point(362, 20)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(336, 111)
        Me.GroupControl1.TabIndex = 170
        Me.GroupControl1.Text = "Contact to use for document"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(13, 39)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Contact:"
        '
        'cboDocumentOrderList
        '
        Me.cboDocumentOrderList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocumentOrderList.FormattingEnabled = True
        Me.cboDocumentOrderList.Items.AddRange(New Object() {"Use first contact in list", "Use first checked contact in list"})
        Me.cboDocumentOrderList.Location = New System.Drawing.Point(64, 36)
        Me.cboDocumentOrderList.Name = "cboDocumentOrderList"
        Me.cboDocumentOrderList.Size = New System.Drawing.Size(251, 21)
        Me.cboDocumentOrderList.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(61, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(270, 39)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "If 'Make a separate and unique document for each " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "contact' is uncheck" & _
    "ed, this option will set what contact " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is used for the document" & _
    " generation."
        '
        'GroupControl3
        '
        Me.GroupControl3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupControl3.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl3.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl3.Appearance.Options.UseBackColor = True
        Me.GroupControl3.Appearance.Options.UseBorderColor = True
        Me.GroupControl3.Controls.Add(Me.cboOppField)
        Me.GroupControl3.Controls.Add(Me.cboGroupField)
        Me.GroupControl3.Controls.Add(Me.cboCompanyField)
        Me.GroupControl3.Controls.Add(Me.cboContactField)
        Me.GroupControl3.Controls.Add(Me.Label20)
        Me.GroupControl3.Controls.Add(Me.Label21)
        Me.GroupControl3.Controls.Add(Me.Label22)
        Me.GroupControl3.Controls.Add(Me.Label23)
        Me.GroupControl3.Location = New System.Drawing.Point(362, 139)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(336, 150)
        Me.GroupControl3.TabIndex = 189
        Me.GroupControl3.Text = "Entity Email Fields"
        '
        'cboOppField
        '
        Me.cboOppField.FormattingEnabled = True
        Me.cboOppField.Location = New System.Drawing.Point(108, 115)
        Me.cboOppField.Name = "cboOppField"
        Me.cboOppField.Size = New System.Drawing.Size(214, 21)
        Me.cboOppField.TabIndex = 12
        '
        'cboGroupField
        '
        Me.cboGroupField.FormattingEnabled = True
        Me.cboGroupField.Location = New System.Drawing.Point(108, 88)
        Me.cboGroupField.Name = "cboGroupField"
        Me.cboGroupField.Size = New System.Drawing.Size(214, 21)
        Me.cboGroupField.TabIndex = 11
        '
        'cboCompanyField
        '
        Me.cboCompanyField.FormattingEnabled = True
        Me.cboCompanyField.Location = New System.Drawing.Point(108, 60)
        Me.cboCompanyField.Name = "cboCompanyField"
        Me.cboCompanyField.Size = New System.Drawing.Size(214, 21)
        Me.cboCompanyField.TabIndex = 10
        '
        'cboContactField
        '
        Me.cboContactField.FormattingEnabled = True
        Me.cboContactField.Location = New System.Drawing.Point(108, 31)
        Me.cboContactField.Name = "cboContactField"
        Me.cboContactField.Size = New System.Drawing.Size(214, 21)
        Me.cboContactField.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(30, 117)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 13)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Opportunity :"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(59, 90)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Group :"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(43, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Company :"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(50, 34)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(52, 13)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Contact :"
        '
        'frmDialogPrintv12Options
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(720, 370)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.pnlOrder)
        Me.Controls.Add(Me.pnlFormatting)
        Me.Name = "frmDialogPrintv12Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Options"
        Me.Controls.Add(Me.pnlFormatting)
        Me.Controls.Add(Me.pnlOrder)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.pnlBottonMaster)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.pnlFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFormatting.ResumeLayout(False)
        Me.pnlFormatting.PerformLayout()
        CType(Me.pnlOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOrder.ResumeLayout(False)
        Me.pnlOrder.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAdjPrice As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents cboFieldList As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlFormatting As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlOrder As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboDocumentOrderList As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cboOppField As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroupField As System.Windows.Forms.ComboBox
    Friend WithEvents cboCompanyField As System.Windows.Forms.ComboBox
    Friend WithEvents cboContactField As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
End Class
