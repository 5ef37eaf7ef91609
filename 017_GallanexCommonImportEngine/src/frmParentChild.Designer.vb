<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParentChild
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
        Me.btnRun = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.cboParentTable = New System.Windows.Forms.ComboBox
        Me.cboChildKeyField = New System.Windows.Forms.ComboBox
        Me.cboParentKeyField = New System.Windows.Forms.ComboBox
        Me.cboChildTable = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkOverWrite = New System.Windows.Forms.CheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.bgwRelations = New System.ComponentModel.BackgroundWorker
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.Location = New System.Drawing.Point(256, 244)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(158, 30)
        Me.btnRun.TabIndex = 1
        Me.btnRun.Text = "Process"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(420, 244)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(158, 30)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(66, 257)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(0, 13)
        Me.lblVersion.TabIndex = 4
        '
        'cboParentTable
        '
        Me.cboParentTable.FormattingEnabled = True
        Me.cboParentTable.Location = New System.Drawing.Point(93, 27)
        Me.cboParentTable.Name = "cboParentTable"
        Me.cboParentTable.Size = New System.Drawing.Size(175, 21)
        Me.cboParentTable.TabIndex = 5
        '
        'cboChildKeyField
        '
        Me.cboChildKeyField.FormattingEnabled = True
        Me.cboChildKeyField.Location = New System.Drawing.Point(372, 85)
        Me.cboChildKeyField.Name = "cboChildKeyField"
        Me.cboChildKeyField.Size = New System.Drawing.Size(175, 21)
        Me.cboChildKeyField.TabIndex = 6
        '
        'cboParentKeyField
        '
        Me.cboParentKeyField.FormattingEnabled = True
        Me.cboParentKeyField.Location = New System.Drawing.Point(372, 27)
        Me.cboParentKeyField.Name = "cboParentKeyField"
        Me.cboParentKeyField.Size = New System.Drawing.Size(175, 21)
        Me.cboParentKeyField.TabIndex = 7
        '
        'cboChildTable
        '
        Me.cboChildTable.FormattingEnabled = True
        Me.cboChildTable.Location = New System.Drawing.Point(93, 85)
        Me.cboChildTable.Name = "cboChildTable"
        Me.cboChildTable.Size = New System.Drawing.Size(175, 21)
        Me.cboChildTable.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkOverWrite)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cboParentTable)
        Me.Panel1.Controls.Add(Me.cboChildTable)
        Me.Panel1.Controls.Add(Me.cboChildKeyField)
        Me.Panel1.Controls.Add(Me.cboParentKeyField)
        Me.Panel1.Location = New System.Drawing.Point(15, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(563, 222)
        Me.Panel1.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(40, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(281, 39)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Over write relation if it is already there.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If unchecked parent/child relations will onl" & _
            "y be created," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " if the parententityname and parententityid fields are blank."
        '
        'chkOverWrite
        '
        Me.chkOverWrite.AutoSize = True
        Me.chkOverWrite.Checked = True
        Me.chkOverWrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOverWrite.Location = New System.Drawing.Point(22, 125)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(26, 17)
        Me.chkOverWrite.TabIndex = 14
        Me.chkOverWrite.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkOverWrite.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 195)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(557, 24)
        Me.ProgressBar1.TabIndex = 10
        Me.ProgressBar1.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(407, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Custom tables will be linked by matching the Parent Key Field with the Chid Key F" & _
            "ield."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(282, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Child Key Field"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(282, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Parent Key Field"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Child Table"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Parent Table"
        '
        'bgwRelations
        '
        Me.bgwRelations.WorkerReportsProgress = True
        '
        'frmParentChild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(590, 286)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRun)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParentChild"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Parent Child Relations"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cboParentTable As System.Windows.Forms.ComboBox
    Friend WithEvents cboChildKeyField As System.Windows.Forms.ComboBox
    Friend WithEvents cboParentKeyField As System.Windows.Forms.ComboBox
    Friend WithEvents cboChildTable As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bgwRelations As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents chkOverWrite As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
