<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutManageActivity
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
        Dim GridEXActivityTypesEdit_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutManageActivity))
        Me.GridEXActivityTypesEdit = New Janus.Windows.GridEX.GridEX()
        Me.uibtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uibtnSave = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDateToUse = New System.Windows.Forms.ComboBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uibtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uibtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 393)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(582, 63)
        '
        'GridEXActivityTypesEdit
        '
        Me.GridEXActivityTypesEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridEXActivityTypesEdit.ColumnAutoResize = True
        GridEXActivityTypesEdit_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesEdit_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesEdit.DesignTimeLayout = GridEXActivityTypesEdit_DesignTimeLayout
        Me.GridEXActivityTypesEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXActivityTypesEdit.GroupByBoxVisible = False
        Me.GridEXActivityTypesEdit.Location = New System.Drawing.Point(12, 36)
        Me.GridEXActivityTypesEdit.Name = "GridEXActivityTypesEdit"
        Me.GridEXActivityTypesEdit.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEXActivityTypesEdit.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXActivityTypesEdit.Size = New System.Drawing.Size(558, 287)
        Me.GridEXActivityTypesEdit.TabIndex = 125
        '
        'uibtnCancel
        '
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.uibtnCancel.Location = New System.Drawing.Point(450, 16)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(120, 35)
        Me.uibtnCancel.TabIndex = 137
        Me.uibtnCancel.Text = "&Cancel"
        '
        'uibtnSave
        '
        Me.uibtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.uibtnSave.Location = New System.Drawing.Point(315, 16)
        Me.uibtnSave.Name = "uibtnSave"
        Me.uibtnSave.Size = New System.Drawing.Size(120, 35)
        Me.uibtnSave.TabIndex = 136
        Me.uibtnSave.Text = "&Save"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(12, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(280, 13)
        Me.Label2.TabIndex = 150
        Me.Label2.Text = "When the activity is cleared stamp these fields with a date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(126, 346)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(187, 13)
        Me.Label1.TabIndex = 151
        Me.Label1.Text = "Date to use when the field is stamped:"
        '
        'cboDateToUse
        '
        Me.cboDateToUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateToUse.FormattingEnabled = True
        Me.cboDateToUse.Items.AddRange(New Object() {"Activity date", "Today's date"})
        Me.cboDateToUse.Location = New System.Drawing.Point(319, 343)
        Me.cboDateToUse.Name = "cboDateToUse"
        Me.cboDateToUse.Size = New System.Drawing.Size(121, 21)
        Me.cboDateToUse.TabIndex = 152
        '
        'frmAboutManageActivity
        '
        Me.AcceptButton = Me.uibtnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uibtnCancel
        Me.ClientSize = New System.Drawing.Size(582, 456)
        Me.Controls.Add(Me.cboDateToUse)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GridEXActivityTypesEdit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAboutManageActivity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Activities"
        Me.Controls.SetChildIndex(Me.GridEXActivityTypesEdit, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboDateToUse, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridEXActivityTypesEdit As Janus.Windows.GridEX.GridEX
    Friend WithEvents uibtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uibtnSave As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDateToUse As System.Windows.Forms.ComboBox
End Class
