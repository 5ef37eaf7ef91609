<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubReportBridge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubReportBridge))
        Me.lblPer1 = New System.Windows.Forms.Label()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.cboReportFields = New System.Windows.Forms.ComboBox()
        Me.cboSubReportFields = New System.Windows.Forms.ComboBox()
        Me.lblPer2 = New System.Windows.Forms.Label()
        Me.lblPer3 = New System.Windows.Forms.Label()
        Me.lblPer4 = New System.Windows.Forms.Label()
        Me.radPerDetail = New System.Windows.Forms.RadioButton()
        Me.radPageFooter = New System.Windows.Forms.RadioButton()
        Me.lblPage1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'lblPer1
        '
        Me.lblPer1.AutoSize = True
        Me.lblPer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblPer1.Location = New System.Drawing.Point(183, 35)
        Me.lblPer1.Name = "lblPer1"
        Me.lblPer1.Size = New System.Drawing.Size(294, 16)
        Me.lblPer1.TabIndex = 6
        Me.lblPer1.Text = "Select the field to bridge between the two reports"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(557, 234)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 5
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(451, 234)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 4
        Me.uiBtnOK.Text = "OK"
        '
        'cboReportFields
        '
        Me.cboReportFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportFields.FormattingEnabled = True
        Me.cboReportFields.Location = New System.Drawing.Point(186, 85)
        Me.cboReportFields.Name = "cboReportFields"
        Me.cboReportFields.Size = New System.Drawing.Size(190, 21)
        Me.cboReportFields.TabIndex = 7
        '
        'cboSubReportFields
        '
        Me.cboSubReportFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubReportFields.FormattingEnabled = True
        Me.cboSubReportFields.Location = New System.Drawing.Point(442, 85)
        Me.cboSubReportFields.Name = "cboSubReportFields"
        Me.cboSubReportFields.Size = New System.Drawing.Size(190, 21)
        Me.cboSubReportFields.TabIndex = 8
        '
        'lblPer2
        '
        Me.lblPer2.AutoSize = True
        Me.lblPer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPer2.Location = New System.Drawing.Point(183, 66)
        Me.lblPer2.Name = "lblPer2"
        Me.lblPer2.Size = New System.Drawing.Size(123, 16)
        Me.lblPer2.TabIndex = 9
        Me.lblPer2.Text = "Current report fields"
        '
        'lblPer3
        '
        Me.lblPer3.AutoSize = True
        Me.lblPer3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPer3.Location = New System.Drawing.Point(439, 66)
        Me.lblPer3.Name = "lblPer3"
        Me.lblPer3.Size = New System.Drawing.Size(105, 16)
        Me.lblPer3.TabIndex = 10
        Me.lblPer3.Text = "Sub report fields"
        '
        'lblPer4
        '
        Me.lblPer4.AutoSize = True
        Me.lblPer4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPer4.Location = New System.Drawing.Point(387, 86)
        Me.lblPer4.Name = "lblPer4"
        Me.lblPer4.Size = New System.Drawing.Size(49, 16)
        Me.lblPer4.TabIndex = 11
        Me.lblPer4.Text = "equals"
        '
        'radPerDetail
        '
        Me.radPerDetail.AutoSize = True
        Me.radPerDetail.Checked = True
        Me.radPerDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.radPerDetail.Location = New System.Drawing.Point(38, 32)
        Me.radPerDetail.Name = "radPerDetail"
        Me.radPerDetail.Size = New System.Drawing.Size(115, 20)
        Me.radPerDetail.TabIndex = 12
        Me.radPerDetail.TabStop = True
        Me.radPerDetail.Text = "Per Detail Row"
        Me.radPerDetail.UseVisualStyleBackColor = True
        '
        'radPageFooter
        '
        Me.radPageFooter.AutoSize = True
        Me.radPageFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.radPageFooter.Location = New System.Drawing.Point(38, 162)
        Me.radPageFooter.Name = "radPageFooter"
        Me.radPageFooter.Size = New System.Drawing.Size(101, 20)
        Me.radPageFooter.TabIndex = 13
        Me.radPageFooter.Text = "Page Footer"
        Me.radPageFooter.UseVisualStyleBackColor = True
        '
        'lblPage1
        '
        Me.lblPage1.AutoSize = True
        Me.lblPage1.Enabled = False
        Me.lblPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPage1.Location = New System.Drawing.Point(183, 163)
        Me.lblPage1.Name = "lblPage1"
        Me.lblPage1.Size = New System.Drawing.Size(296, 16)
        Me.lblPage1.TabIndex = 14
        Me.lblPage1.Text = "The sub report will be passed the current dataset"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Location = New System.Drawing.Point(188, 132)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(441, 2)
        Me.Panel1.TabIndex = 15
        '
        'frmSubReportBridge
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(669, 276)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblPage1)
        Me.Controls.Add(Me.radPageFooter)
        Me.Controls.Add(Me.radPerDetail)
        Me.Controls.Add(Me.lblPer4)
        Me.Controls.Add(Me.lblPer3)
        Me.Controls.Add(Me.lblPer2)
        Me.Controls.Add(Me.cboSubReportFields)
        Me.Controls.Add(Me.cboReportFields)
        Me.Controls.Add(Me.lblPer1)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubReportBridge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sub Report Bridge"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPer1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboReportFields As System.Windows.Forms.ComboBox
    Friend WithEvents cboSubReportFields As System.Windows.Forms.ComboBox
    Friend WithEvents lblPer2 As System.Windows.Forms.Label
    Friend WithEvents lblPer3 As System.Windows.Forms.Label
    Friend WithEvents lblPer4 As System.Windows.Forms.Label
    Friend WithEvents radPerDetail As System.Windows.Forms.RadioButton
    Friend WithEvents radPageFooter As System.Windows.Forms.RadioButton
    Friend WithEvents lblPage1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
