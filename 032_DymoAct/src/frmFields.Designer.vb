<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFields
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFields))
        Me.cboContact = New System.Windows.Forms.ComboBox()
        Me.cboCompany = New System.Windows.Forms.ComboBox()
        Me.cboAddr1 = New System.Windows.Forms.ComboBox()
        Me.cboAddr2 = New System.Windows.Forms.ComboBox()
        Me.cboCity = New System.Windows.Forms.ComboBox()
        Me.cboState = New System.Windows.Forms.ComboBox()
        Me.cboZipCode = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkcr1 = New System.Windows.Forms.CheckBox()
        Me.chkcr2 = New System.Windows.Forms.CheckBox()
        Me.chkcr3 = New System.Windows.Forms.CheckBox()
        Me.chkcr4 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cboContact
        '
        Me.cboContact.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboContact.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContact.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboContact.FormattingEnabled = True
        Me.cboContact.Location = New System.Drawing.Point(37, 28)
        Me.cboContact.Name = "cboContact"
        Me.cboContact.Size = New System.Drawing.Size(355, 24)
        Me.cboContact.Sorted = True
        Me.cboContact.TabIndex = 7
        '
        'cboCompany
        '
        Me.cboCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompany.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCompany.FormattingEnabled = True
        Me.cboCompany.Location = New System.Drawing.Point(37, 58)
        Me.cboCompany.Name = "cboCompany"
        Me.cboCompany.Size = New System.Drawing.Size(355, 24)
        Me.cboCompany.Sorted = True
        Me.cboCompany.TabIndex = 8
        '
        'cboAddr1
        '
        Me.cboAddr1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddr1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboAddr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAddr1.FormattingEnabled = True
        Me.cboAddr1.Location = New System.Drawing.Point(37, 88)
        Me.cboAddr1.Name = "cboAddr1"
        Me.cboAddr1.Size = New System.Drawing.Size(355, 24)
        Me.cboAddr1.Sorted = True
        Me.cboAddr1.TabIndex = 9
        '
        'cboAddr2
        '
        Me.cboAddr2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddr2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboAddr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAddr2.FormattingEnabled = True
        Me.cboAddr2.Location = New System.Drawing.Point(37, 118)
        Me.cboAddr2.Name = "cboAddr2"
        Me.cboAddr2.Size = New System.Drawing.Size(355, 24)
        Me.cboAddr2.Sorted = True
        Me.cboAddr2.TabIndex = 10
        '
        'cboCity
        '
        Me.cboCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCity.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCity.FormattingEnabled = True
        Me.cboCity.Location = New System.Drawing.Point(37, 148)
        Me.cboCity.Name = "cboCity"
        Me.cboCity.Size = New System.Drawing.Size(118, 24)
        Me.cboCity.Sorted = True
        Me.cboCity.TabIndex = 12
        '
        'cboState
        '
        Me.cboState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboState.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboState.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboState.FormattingEnabled = True
        Me.cboState.Location = New System.Drawing.Point(161, 148)
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(104, 24)
        Me.cboState.Sorted = True
        Me.cboState.TabIndex = 13
        '
        'cboZipCode
        '
        Me.cboZipCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZipCode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboZipCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboZipCode.FormattingEnabled = True
        Me.cboZipCode.Location = New System.Drawing.Point(271, 148)
        Me.cboZipCode.Name = "cboZipCode"
        Me.cboZipCode.Size = New System.Drawing.Size(121, 24)
        Me.cboZipCode.Sorted = True
        Me.cboZipCode.TabIndex = 14
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(386, 207)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 40)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(265, 207)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 40)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "Save"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'chkcr1
        '
        Me.chkcr1.AutoSize = True
        Me.chkcr1.Location = New System.Drawing.Point(399, 32)
        Me.chkcr1.Name = "chkcr1"
        Me.chkcr1.Size = New System.Drawing.Size(103, 17)
        Me.chkcr1.TabIndex = 17
        Me.chkcr1.Text = "Carriage Return "
        Me.chkcr1.UseVisualStyleBackColor = True
        '
        'chkcr2
        '
        Me.chkcr2.AutoSize = True
        Me.chkcr2.Location = New System.Drawing.Point(399, 62)
        Me.chkcr2.Name = "chkcr2"
        Me.chkcr2.Size = New System.Drawing.Size(103, 17)
        Me.chkcr2.TabIndex = 18
        Me.chkcr2.Text = "Carriage Return "
        Me.chkcr2.UseVisualStyleBackColor = True
        '
        'chkcr3
        '
        Me.chkcr3.AutoSize = True
        Me.chkcr3.Location = New System.Drawing.Point(399, 92)
        Me.chkcr3.Name = "chkcr3"
        Me.chkcr3.Size = New System.Drawing.Size(103, 17)
        Me.chkcr3.TabIndex = 19
        Me.chkcr3.Text = "Carriage Return "
        Me.chkcr3.UseVisualStyleBackColor = True
        '
        'chkcr4
        '
        Me.chkcr4.AutoSize = True
        Me.chkcr4.Location = New System.Drawing.Point(399, 123)
        Me.chkcr4.Name = "chkcr4"
        Me.chkcr4.Size = New System.Drawing.Size(103, 17)
        Me.chkcr4.TabIndex = 20
        Me.chkcr4.Text = "Carriage Return "
        Me.chkcr4.UseVisualStyleBackColor = True
        '
        'frmFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 259)
        Me.Controls.Add(Me.chkcr4)
        Me.Controls.Add(Me.chkcr3)
        Me.Controls.Add(Me.chkcr2)
        Me.Controls.Add(Me.chkcr1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboZipCode)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.cboCity)
        Me.Controls.Add(Me.cboAddr2)
        Me.Controls.Add(Me.cboAddr1)
        Me.Controls.Add(Me.cboCompany)
        Me.Controls.Add(Me.cboContact)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFields"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Address Fields"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboContact As System.Windows.Forms.ComboBox
    Friend WithEvents cboCompany As System.Windows.Forms.ComboBox
    Friend WithEvents cboAddr1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboAddr2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboCity As System.Windows.Forms.ComboBox
    Friend WithEvents cboState As System.Windows.Forms.ComboBox
    Friend WithEvents cboZipCode As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents chkcr1 As CheckBox
    Friend WithEvents chkcr2 As CheckBox
    Friend WithEvents chkcr3 As CheckBox
    Friend WithEvents chkcr4 As CheckBox
End Class
