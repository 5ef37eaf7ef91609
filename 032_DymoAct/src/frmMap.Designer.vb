<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMap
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMap))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.radAddress = New System.Windows.Forms.RadioButton()
        Me.radReturnAddress = New System.Windows.Forms.RadioButton()
        Me.RadOther = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFields = New System.Windows.Forms.ComboBox()
        Me.radDynamic = New System.Windows.Forms.RadioButton()
        Me.txtDynamic = New System.Windows.Forms.TextBox()
        Me.cboObjects = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.radNoChange = New System.Windows.Forms.RadioButton()
        Me.bntFieldRad1 = New System.Windows.Forms.Button()
        Me.bntFieldRad2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(186, 330)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 40)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(307, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 40)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'radAddress
        '
        Me.radAddress.AutoSize = True
        Me.radAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radAddress.Location = New System.Drawing.Point(20, 131)
        Me.radAddress.Name = "radAddress"
        Me.radAddress.Size = New System.Drawing.Size(135, 20)
        Me.radAddress.TabIndex = 3
        Me.radAddress.Text = "Address From Act!"
        Me.radAddress.UseVisualStyleBackColor = True
        '
        'radReturnAddress
        '
        Me.radReturnAddress.AutoSize = True
        Me.radReturnAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radReturnAddress.Location = New System.Drawing.Point(20, 163)
        Me.radReturnAddress.Name = "radReturnAddress"
        Me.radReturnAddress.Size = New System.Drawing.Size(218, 20)
        Me.radReturnAddress.TabIndex = 4
        Me.radReturnAddress.Text = "Return Address from your record"
        Me.radReturnAddress.UseVisualStyleBackColor = True
        '
        'RadOther
        '
        Me.RadOther.AutoSize = True
        Me.RadOther.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadOther.Location = New System.Drawing.Point(20, 201)
        Me.RadOther.Name = "RadOther"
        Me.RadOther.Size = New System.Drawing.Size(90, 20)
        Me.RadOther.TabIndex = 5
        Me.RadOther.Text = "Other Field"
        Me.RadOther.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(17, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(344, 19)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Use drop down to select the controls on the label"
        '
        'cboFields
        '
        Me.cboFields.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboFields.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields.Enabled = False
        Me.cboFields.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFields.FormattingEnabled = True
        Me.cboFields.Location = New System.Drawing.Point(114, 196)
        Me.cboFields.Name = "cboFields"
        Me.cboFields.Size = New System.Drawing.Size(223, 24)
        Me.cboFields.TabIndex = 6
        '
        'radDynamic
        '
        Me.radDynamic.AutoSize = True
        Me.radDynamic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radDynamic.Location = New System.Drawing.Point(21, 238)
        Me.radDynamic.Name = "radDynamic"
        Me.radDynamic.Size = New System.Drawing.Size(78, 20)
        Me.radDynamic.TabIndex = 7
        Me.radDynamic.Text = "Dynamic"
        Me.radDynamic.UseVisualStyleBackColor = True
        '
        'txtDynamic
        '
        Me.txtDynamic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDynamic.Enabled = False
        Me.txtDynamic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDynamic.Location = New System.Drawing.Point(114, 236)
        Me.txtDynamic.Name = "txtDynamic"
        Me.txtDynamic.Size = New System.Drawing.Size(223, 22)
        Me.txtDynamic.TabIndex = 8
        '
        'cboObjects
        '
        Me.cboObjects.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboObjects.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboObjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboObjects.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboObjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboObjects.FormattingEnabled = True
        Me.cboObjects.Location = New System.Drawing.Point(19, 50)
        Me.cboObjects.Name = "cboObjects"
        Me.cboObjects.Size = New System.Drawing.Size(397, 24)
        Me.cboObjects.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(18, 49)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(399, 26)
        Me.TextBox1.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(17, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 18)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Use these options to populate the selected control"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(113, 195)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(225, 26)
        Me.TextBox2.TabIndex = 47
        '
        'radNoChange
        '
        Me.radNoChange.AutoSize = True
        Me.radNoChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radNoChange.Location = New System.Drawing.Point(18, 273)
        Me.radNoChange.Name = "radNoChange"
        Me.radNoChange.Size = New System.Drawing.Size(91, 20)
        Me.radNoChange.TabIndex = 9
        Me.radNoChange.Text = "No change"
        Me.radNoChange.UseVisualStyleBackColor = True
        '
        'bntFieldRad1
        '
        Me.bntFieldRad1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bntFieldRad1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bntFieldRad1.Location = New System.Drawing.Point(245, 130)
        Me.bntFieldRad1.Name = "bntFieldRad1"
        Me.bntFieldRad1.Size = New System.Drawing.Size(91, 24)
        Me.bntFieldRad1.TabIndex = 48
        Me.bntFieldRad1.Text = "Edit Address"
        Me.bntFieldRad1.UseVisualStyleBackColor = False
        Me.bntFieldRad1.Visible = False
        '
        'bntFieldRad2
        '
        Me.bntFieldRad2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bntFieldRad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bntFieldRad2.Location = New System.Drawing.Point(245, 159)
        Me.bntFieldRad2.Name = "bntFieldRad2"
        Me.bntFieldRad2.Size = New System.Drawing.Size(91, 24)
        Me.bntFieldRad2.TabIndex = 49
        Me.bntFieldRad2.Text = "Edit Address"
        Me.bntFieldRad2.UseVisualStyleBackColor = False
        Me.bntFieldRad2.Visible = False
        '
        'frmMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(429, 382)
        Me.Controls.Add(Me.bntFieldRad2)
        Me.Controls.Add(Me.bntFieldRad1)
        Me.Controls.Add(Me.radNoChange)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboObjects)
        Me.Controls.Add(Me.txtDynamic)
        Me.Controls.Add(Me.radDynamic)
        Me.Controls.Add(Me.cboFields)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RadOther)
        Me.Controls.Add(Me.radReturnAddress)
        Me.Controls.Add(Me.radAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMap"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Map"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radAddress As System.Windows.Forms.RadioButton
    Friend WithEvents radReturnAddress As System.Windows.Forms.RadioButton
    Friend WithEvents RadOther As System.Windows.Forms.RadioButton
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboFields As System.Windows.Forms.ComboBox
    Friend WithEvents radDynamic As System.Windows.Forms.RadioButton
    Friend WithEvents txtDynamic As System.Windows.Forms.TextBox
    Friend WithEvents cboObjects As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents radNoChange As System.Windows.Forms.RadioButton
    Friend WithEvents bntFieldRad1 As System.Windows.Forms.Button
    Friend WithEvents bntFieldRad2 As System.Windows.Forms.Button
End Class
