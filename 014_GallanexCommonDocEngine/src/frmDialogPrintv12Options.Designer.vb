<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogPrintv12Options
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtAdjPrice = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.txtDiscount = New System.Windows.Forms.TextBox
        Me.txtCost = New System.Windows.Forms.TextBox
        Me.txtQuantity = New System.Windows.Forms.TextBox
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboFieldList = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(172, 379)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(99, 30)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "AdjPrice"
        '
        'txtAdjPrice
        '
        Me.txtAdjPrice.Location = New System.Drawing.Point(72, 78)
        Me.txtAdjPrice.Name = "txtAdjPrice"
        Me.txtAdjPrice.Size = New System.Drawing.Size(90, 21)
        Me.txtAdjPrice.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(277, 379)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Total"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Price"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(181, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Quantity"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(199, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Cost"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(178, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Discount"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(69, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(269, 15)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Use these format strings to over-ride the default ."
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(72, 108)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(90, 21)
        Me.txtTotal.TabIndex = 11
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(72, 137)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(90, 21)
        Me.txtPrice.TabIndex = 12
        '
        'txtDiscount
        '
        Me.txtDiscount.Location = New System.Drawing.Point(233, 78)
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.Size = New System.Drawing.Size(90, 21)
        Me.txtDiscount.TabIndex = 13
        '
        'txtCost
        '
        Me.txtCost.Location = New System.Drawing.Point(233, 108)
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(90, 21)
        Me.txtCost.TabIndex = 14
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(233, 137)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(90, 21)
        Me.txtQuantity.TabIndex = 15
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtPrice)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtQuantity)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtTotal)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label8)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtDiscount)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtCost)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label6)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label5)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtAdjPrice)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(20, 20)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Formatting"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Formatting"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(356, 187)
        Me.UsrPanelUrlGallanex2.TabIndex = 166
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboFieldList)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(20, 231)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Product Printing Order"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Formatting"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(356, 126)
        Me.UsrPanelUrlGallanex1.TabIndex = 167
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(69, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(252, 15)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Use this field to set the product printing order."
        '
        'cboFieldList
        '
        Me.cboFieldList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldList.FormattingEnabled = True
        Me.cboFieldList.Location = New System.Drawing.Point(72, 75)
        Me.cboFieldList.Name = "cboFieldList"
        Me.cboFieldList.Size = New System.Drawing.Size(251, 23)
        Me.cboFieldList.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Order:"
        '
        'frmDialogPrintv12Options
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(401, 426)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogPrintv12Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Options"
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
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
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents cboFieldList As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
