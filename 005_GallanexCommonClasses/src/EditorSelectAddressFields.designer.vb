<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorSelectAddressFields
    Inherits Classes.CustomControls.FormGallanex

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorSelectAddressFields))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboFieldsAddr1 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Button1 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cboFieldsCity = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFieldsState = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboFieldsZip = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboFieldsCountry = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.radMyRecord = New System.Windows.Forms.RadioButton()
        Me.radAttachedContact = New System.Windows.Forms.RadioButton()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Button2)
        Me.pnlBottonMaster.Controls.Add(Me.Button1)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 209)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(511, 65)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(206, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Address"
        '
        'cboFieldsAddr1
        '
        Me.cboFieldsAddr1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsAddr1.FormattingEnabled = True
        Me.cboFieldsAddr1.Location = New System.Drawing.Point(257, 54)
        Me.cboFieldsAddr1.Name = "cboFieldsAddr1"
        Me.cboFieldsAddr1.Size = New System.Drawing.Size(227, 21)
        Me.cboFieldsAddr1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(369, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 36)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(233, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 36)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cboFieldsCity
        '
        Me.cboFieldsCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsCity.FormattingEnabled = True
        Me.cboFieldsCity.Location = New System.Drawing.Point(257, 81)
        Me.cboFieldsCity.Name = "cboFieldsCity"
        Me.cboFieldsCity.Size = New System.Drawing.Size(227, 21)
        Me.cboFieldsCity.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "City"
        '
        'cboFieldsState
        '
        Me.cboFieldsState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsState.FormattingEnabled = True
        Me.cboFieldsState.Location = New System.Drawing.Point(257, 108)
        Me.cboFieldsState.Name = "cboFieldsState"
        Me.cboFieldsState.Size = New System.Drawing.Size(227, 21)
        Me.cboFieldsState.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(219, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "State"
        '
        'cboFieldsZip
        '
        Me.cboFieldsZip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsZip.FormattingEnabled = True
        Me.cboFieldsZip.Location = New System.Drawing.Point(257, 135)
        Me.cboFieldsZip.Name = "cboFieldsZip"
        Me.cboFieldsZip.Size = New System.Drawing.Size(227, 21)
        Me.cboFieldsZip.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(229, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Zip"
        '
        'cboFieldsCountry
        '
        Me.cboFieldsCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsCountry.FormattingEnabled = True
        Me.cboFieldsCountry.Location = New System.Drawing.Point(257, 162)
        Me.cboFieldsCountry.Name = "cboFieldsCountry"
        Me.cboFieldsCountry.Size = New System.Drawing.Size(227, 21)
        Me.cboFieldsCountry.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(208, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Country"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "From:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(208, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 20)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "To:"
        '
        'radMyRecord
        '
        Me.radMyRecord.AutoSize = True
        Me.radMyRecord.Checked = True
        Me.radMyRecord.Location = New System.Drawing.Point(52, 56)
        Me.radMyRecord.Name = "radMyRecord"
        Me.radMyRecord.Size = New System.Drawing.Size(76, 17)
        Me.radMyRecord.TabIndex = 14
        Me.radMyRecord.TabStop = True
        Me.radMyRecord.Text = "My Record"
        Me.radMyRecord.UseVisualStyleBackColor = True
        '
        'radAttachedContact
        '
        Me.radAttachedContact.AutoSize = True
        Me.radAttachedContact.Location = New System.Drawing.Point(52, 84)
        Me.radAttachedContact.Name = "radAttachedContact"
        Me.radAttachedContact.Size = New System.Drawing.Size(110, 17)
        Me.radAttachedContact.TabIndex = 15
        Me.radAttachedContact.Text = "Attached Contact"
        Me.radAttachedContact.UseVisualStyleBackColor = True
        '
        'EditorSelectAddressFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 274)
        Me.Controls.Add(Me.radAttachedContact)
        Me.Controls.Add(Me.radMyRecord)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboFieldsCountry)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboFieldsZip)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboFieldsState)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboFieldsCity)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboFieldsAddr1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EditorSelectAddressFields"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor Select Address Fields"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboFieldsAddr1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cboFieldsCity, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cboFieldsState, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.cboFieldsZip, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.cboFieldsCountry, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.radMyRecord, 0)
        Me.Controls.SetChildIndex(Me.radAttachedContact, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents cboFieldsAddr1 As ComboBox
    Friend WithEvents Button2 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Button1 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cboFieldsCity As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboFieldsState As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboFieldsZip As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboFieldsCountry As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents radMyRecord As RadioButton
    Friend WithEvents radAttachedContact As RadioButton
End Class
