<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLookup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLookup))
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cboLookupTables = New System.Windows.Forms.ComboBox
        Me.cboTableFields = New System.Windows.Forms.ComboBox
        Me.cboLookupText = New System.Windows.Forms.ComboBox
        Me.btnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.btnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cboLookupCriteria = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chlAllFields = New DevExpress.XtraEditors.CheckEdit
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.chlAllFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 174)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(279, 51)
        Me.pnlBottonMaster.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel4.Location = New System.Drawing.Point(18, 141)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(242, 1)
        Me.Panel4.TabIndex = 221
        '
        'cboLookupTables
        '
        Me.cboLookupTables.BackColor = System.Drawing.Color.White
        Me.cboLookupTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLookupTables.DropDownWidth = 125
        Me.cboLookupTables.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLookupTables.Location = New System.Drawing.Point(17, 24)
        Me.cboLookupTables.Name = "cboLookupTables"
        Me.cboLookupTables.Size = New System.Drawing.Size(102, 21)
        Me.cboLookupTables.TabIndex = 2
        '
        'cboTableFields
        '
        Me.cboTableFields.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTableFields.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTableFields.BackColor = System.Drawing.Color.White
        Me.cboTableFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTableFields.DropDownWidth = 200
        Me.cboTableFields.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboTableFields.FormattingEnabled = True
        Me.cboTableFields.Location = New System.Drawing.Point(132, 24)
        Me.cboTableFields.Name = "cboTableFields"
        Me.cboTableFields.Size = New System.Drawing.Size(128, 21)
        Me.cboTableFields.TabIndex = 3
        '
        'cboLookupText
        '
        Me.cboLookupText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLookupText.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLookupText.BackColor = System.Drawing.Color.White
        Me.cboLookupText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLookupText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLookupText.FormattingEnabled = True
        Me.cboLookupText.Location = New System.Drawing.Point(18, 116)
        Me.cboLookupText.Name = "cboLookupText"
        Me.cboLookupText.Size = New System.Drawing.Size(242, 24)
        Me.cboLookupText.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(197, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "&Close"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(112, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 27)
        Me.btnOK.TabIndex = 0
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "&Lookup"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Location = New System.Drawing.Point(17, 46)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(102, 1)
        Me.Panel1.TabIndex = 222
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel2.Location = New System.Drawing.Point(132, 46)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(127, 1)
        Me.Panel2.TabIndex = 223
        '
        'cboLookupCriteria
        '
        Me.cboLookupCriteria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLookupCriteria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLookupCriteria.BackColor = System.Drawing.Color.White
        Me.cboLookupCriteria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLookupCriteria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLookupCriteria.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLookupCriteria.FormattingEnabled = True
        Me.cboLookupCriteria.Location = New System.Drawing.Point(18, 68)
        Me.cboLookupCriteria.Name = "cboLookupCriteria"
        Me.cboLookupCriteria.Size = New System.Drawing.Size(242, 24)
        Me.cboLookupCriteria.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.Location = New System.Drawing.Point(18, 93)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(242, 1)
        Me.Panel3.TabIndex = 222
        '
        'chlAllFields
        '
        Me.chlAllFields.Location = New System.Drawing.Point(23, 148)
        Me.chlAllFields.Name = "chlAllFields"
        Me.chlAllFields.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chlAllFields.Properties.Appearance.Options.UseBackColor = True
        Me.chlAllFields.Properties.Caption = "In all <> fields"
        Me.chlAllFields.Size = New System.Drawing.Size(159, 20)
        Me.chlAllFields.TabIndex = 224
        Me.chlAllFields.Visible = False
        '
        'frmLookup
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(279, 225)
        Me.Controls.Add(Me.chlAllFields)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.cboLookupCriteria)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cboLookupTables)
        Me.Controls.Add(Me.cboTableFields)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.cboLookupText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGoTo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lookup"
        Me.Controls.SetChildIndex(Me.cboLookupText, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.cboTableFields, 0)
        Me.Controls.SetChildIndex(Me.cboLookupTables, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.cboLookupCriteria, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.chlAllFields, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.chlAllFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cboLookupTables As System.Windows.Forms.ComboBox
    Private WithEvents cboTableFields As System.Windows.Forms.ComboBox
    Friend WithEvents cboLookupText As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cboLookupCriteria As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chlAllFields As DevExpress.XtraEditors.CheckEdit
End Class
