<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectValue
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
        Me.components = New System.ComponentModel.Container()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.lblText = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.cboStage = New System.Windows.Forms.ComboBox()
        Me.cboProcess = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.pnlProductDescription = New System.Windows.Forms.Panel()
        Me.chkOpenEdit = New System.Windows.Forms.CheckBox()
        Me.numPrice = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numCost = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numDiscount = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numQuantity = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProductDescription.SuspendLayout()
        CType(Me.numQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 196)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(484, 65)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(387, 23)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(296, 23)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'lblText
        '
        Me.lblText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(6, 24)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(179, 18)
        Me.lblText.TabIndex = 217
        Me.lblText.Text = "Select the Value"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(189, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(267, 21)
        Me.ComboBox1.TabIndex = 2
        Me.ComboBox1.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(189, 21)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(267, 21)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Visible = False
        '
        'cboStage
        '
        Me.cboStage.DisplayMember = "Name"
        Me.cboStage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStage.FormattingEnabled = True
        Me.cboStage.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboStage.Location = New System.Drawing.Point(326, 21)
        Me.cboStage.Name = "cboStage"
        Me.cboStage.Size = New System.Drawing.Size(131, 21)
        Me.cboStage.TabIndex = 1
        Me.cboStage.Visible = False
        '
        'cboProcess
        '
        Me.cboProcess.DisplayMember = "Name"
        Me.cboProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProcess.FormattingEnabled = True
        Me.cboProcess.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboProcess.Location = New System.Drawing.Point(189, 21)
        Me.cboProcess.Name = "cboProcess"
        Me.cboProcess.Size = New System.Drawing.Size(132, 21)
        Me.cboProcess.TabIndex = 0
        Me.cboProcess.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 18)
        Me.Label1.TabIndex = 225
        Me.Label1.Text = "Quantity"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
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
        Me.pnlProductDescription.Location = New System.Drawing.Point(88, 59)
        Me.pnlProductDescription.Name = "pnlProductDescription"
        Me.pnlProductDescription.Size = New System.Drawing.Size(259, 126)
        Me.pnlProductDescription.TabIndex = 4
        Me.pnlProductDescription.Visible = False
        '
        'chkOpenEdit
        '
        Me.chkOpenEdit.AutoSize = True
        Me.chkOpenEdit.Location = New System.Drawing.Point(116, 102)
        Me.chkOpenEdit.Name = "chkOpenEdit"
        Me.chkOpenEdit.Size = New System.Drawing.Size(73, 17)
        Me.chkOpenEdit.TabIndex = 229
        Me.chkOpenEdit.Text = "Open Edit"
        Me.chkOpenEdit.UseVisualStyleBackColor = True
        '
        'numPrice
        '
        Me.numPrice.Location = New System.Drawing.Point(116, 53)
        Me.numPrice.Name = "numPrice"
        Me.numPrice.Size = New System.Drawing.Size(100, 21)
        Me.numPrice.TabIndex = 2
        Me.numPrice.Text = "0.00"
        Me.numPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numCost
        '
        Me.numCost.Location = New System.Drawing.Point(116, 31)
        Me.numCost.Name = "numCost"
        Me.numCost.Size = New System.Drawing.Size(100, 21)
        Me.numCost.TabIndex = 1
        Me.numCost.Text = "0.00"
        Me.numCost.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numDiscount
        '
        Me.numDiscount.Location = New System.Drawing.Point(116, 75)
        Me.numDiscount.Name = "numDiscount"
        Me.numDiscount.Size = New System.Drawing.Size(100, 21)
        Me.numDiscount.TabIndex = 3
        Me.numDiscount.Text = "0.00"
        Me.numDiscount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numQuantity
        '
        Me.numQuantity.Location = New System.Drawing.Point(116, 9)
        Me.numQuantity.Name = "numQuantity"
        Me.numQuantity.Size = New System.Drawing.Size(100, 21)
        Me.numQuantity.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 18)
        Me.Label4.TabIndex = 228
        Me.Label4.Text = "Discount"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 18)
        Me.Label3.TabIndex = 227
        Me.Label3.Text = "Price"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 18)
        Me.Label2.TabIndex = 226
        Me.Label2.Text = "Cost"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSelectValue
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(484, 261)
        Me.Controls.Add(Me.pnlProductDescription)
        Me.Controls.Add(Me.cboStage)
        Me.Controls.Add(Me.cboProcess)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.lblText)
        Me.Name = "frmSelectValue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Value"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.lblText, 0)
        Me.Controls.SetChildIndex(Me.ComboBox1, 0)
        Me.Controls.SetChildIndex(Me.TextBox1, 0)
        Me.Controls.SetChildIndex(Me.cboProcess, 0)
        Me.Controls.SetChildIndex(Me.cboStage, 0)
        Me.Controls.SetChildIndex(Me.pnlProductDescription, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProductDescription.ResumeLayout(False)
        Me.pnlProductDescription.PerformLayout()
        CType(Me.numQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cboStage As System.Windows.Forms.ComboBox
    Friend WithEvents cboProcess As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents pnlProductDescription As System.Windows.Forms.Panel
    Friend WithEvents numPrice As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numCost As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numDiscount As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numQuantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOpenEdit As System.Windows.Forms.CheckBox
End Class
