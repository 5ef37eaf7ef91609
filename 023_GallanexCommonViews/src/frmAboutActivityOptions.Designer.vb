<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAboutActivityOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutActivityOptions))
        Dim GridEXActivityTypesCalculations_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXActivityTypesProjects_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.radCalcActivityInMinutes = New System.Windows.Forms.RadioButton
        Me.radCalcActivityInHours = New System.Windows.Forms.RadioButton
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblActivityCalcDefault = New System.Windows.Forms.Label
        Me.GridEXActivityTypesCalculations = New Janus.Windows.GridEX.GridEX
        Me.Label12 = New System.Windows.Forms.Label
        Me.GridEXActivityTypesProjects = New Janus.Windows.GridEX.GridEX
        Me.Label22 = New System.Windows.Forms.Label
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.pnlBottonMaster.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.GridEXActivityTypesCalculations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 221)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(711, 65)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.Controls.Add(Me.radCalcActivityInMinutes)
        Me.Panel7.Controls.Add(Me.radCalcActivityInHours)
        Me.Panel7.Controls.Add(Me.Label23)
        Me.Panel7.Location = New System.Drawing.Point(255, 184)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(191, 20)
        Me.Panel7.TabIndex = 217
        '
        'radCalcActivityInMinutes
        '
        Me.radCalcActivityInMinutes.AutoSize = True
        Me.radCalcActivityInMinutes.Checked = True
        Me.radCalcActivityInMinutes.Location = New System.Drawing.Point(124, 1)
        Me.radCalcActivityInMinutes.Name = "radCalcActivityInMinutes"
        Me.radCalcActivityInMinutes.Size = New System.Drawing.Size(62, 17)
        Me.radCalcActivityInMinutes.TabIndex = 220
        Me.radCalcActivityInMinutes.TabStop = True
        Me.radCalcActivityInMinutes.Text = "Minutes"
        Me.radCalcActivityInMinutes.UseVisualStyleBackColor = True
        '
        'radCalcActivityInHours
        '
        Me.radCalcActivityInHours.AutoSize = True
        Me.radCalcActivityInHours.Location = New System.Drawing.Point(71, 1)
        Me.radCalcActivityInHours.Name = "radCalcActivityInHours"
        Me.radCalcActivityInHours.Size = New System.Drawing.Size(53, 17)
        Me.radCalcActivityInHours.TabIndex = 219
        Me.radCalcActivityInHours.Text = "Hours"
        Me.radCalcActivityInHours.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(2, 3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 218
        Me.Label23.Text = "Calculate in:"
        '
        'lblActivityCalcDefault
        '
        Me.lblActivityCalcDefault.AutoSize = True
        Me.lblActivityCalcDefault.BackColor = System.Drawing.Color.Transparent
        Me.lblActivityCalcDefault.Location = New System.Drawing.Point(252, 29)
        Me.lblActivityCalcDefault.Name = "lblActivityCalcDefault"
        Me.lblActivityCalcDefault.Size = New System.Drawing.Size(348, 13)
        Me.lblActivityCalcDefault.TabIndex = 22
        Me.lblActivityCalcDefault.Text = "When activities are attached, total the activity values into these fields."
        '
        'GridEXActivityTypesCalculations
        '
        Me.GridEXActivityTypesCalculations.AllowCardSizing = False
        Me.GridEXActivityTypesCalculations.AllowColumnDrag = False
        Me.GridEXActivityTypesCalculations.BackColor = System.Drawing.Color.White
        Me.GridEXActivityTypesCalculations.BorderStyle = CType(3, Janus.Windows.GridEX.BorderStyle)
        Me.GridEXActivityTypesCalculations.ColumnAutoResize = True
        GridEXActivityTypesCalculations_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesCalculations_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesCalculations.DesignTimeLayout = GridEXActivityTypesCalculations_DesignTimeLayout
        Me.GridEXActivityTypesCalculations.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEXActivityTypesCalculations.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXActivityTypesCalculations.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXActivityTypesCalculations.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXActivityTypesCalculations.GroupByBoxVisible = False
        Me.GridEXActivityTypesCalculations.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXActivityTypesCalculations.Location = New System.Drawing.Point(255, 49)
        Me.GridEXActivityTypesCalculations.Name = "GridEXActivityTypesCalculations"
        Me.GridEXActivityTypesCalculations.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEXActivityTypesCalculations.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXActivityTypesCalculations.Size = New System.Drawing.Size(446, 132)
        Me.GridEXActivityTypesCalculations.TabIndex = 214
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(26, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(165, 13)
        Me.Label12.TabIndex = 215
        Me.Label12.Text = "Only attach these activity types."
        '
        'GridEXActivityTypesProjects
        '
        Me.GridEXActivityTypesProjects.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXActivityTypesProjects.ColumnAutoResize = True
        Me.GridEXActivityTypesProjects.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXActivityTypesProjects_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesProjects_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesProjects.DesignTimeLayout = GridEXActivityTypesProjects_DesignTimeLayout
        Me.GridEXActivityTypesProjects.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEXActivityTypesProjects.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXActivityTypesProjects.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXActivityTypesProjects.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXActivityTypesProjects.GroupByBoxVisible = False
        Me.GridEXActivityTypesProjects.Location = New System.Drawing.Point(24, 49)
        Me.GridEXActivityTypesProjects.Name = "GridEXActivityTypesProjects"
        Me.GridEXActivityTypesProjects.RowFormatStyle.ForeColor = System.Drawing.Color.Gray
        Me.GridEXActivityTypesProjects.Size = New System.Drawing.Size(218, 133)
        Me.GridEXActivityTypesProjects.TabIndex = 21
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.Color.Gray
        Me.Label22.Location = New System.Drawing.Point(446, 187)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(261, 13)
        Me.Label22.TabIndex = 216
        Me.Label22.Text = "Only decimal, number or currency fields can be used."
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(584, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(115, 36)
        Me.uiBtnCancel.TabIndex = 219
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(463, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(115, 36)
        Me.uiBtnOK.TabIndex = 218
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'frmAboutActivityOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(711, 286)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.lblActivityCalcDefault)
        Me.Controls.Add(Me.GridEXActivityTypesCalculations)
        Me.Controls.Add(Me.GridEXActivityTypesProjects)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label22)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAboutActivityOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attach Activity Options"
        Me.Controls.SetChildIndex(Me.Label22, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.GridEXActivityTypesProjects, 0)
        Me.Controls.SetChildIndex(Me.GridEXActivityTypesCalculations, 0)
        Me.Controls.SetChildIndex(Me.lblActivityCalcDefault, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel7, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.GridEXActivityTypesCalculations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents radCalcActivityInMinutes As System.Windows.Forms.RadioButton
    Friend WithEvents radCalcActivityInHours As System.Windows.Forms.RadioButton
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblActivityCalcDefault As System.Windows.Forms.Label
    Friend WithEvents GridEXActivityTypesCalculations As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GridEXActivityTypesProjects As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
End Class
