<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.chkTwoFieldonSameLine = New System.Windows.Forms.CheckBox
        Me.chkPostCreateHistory = New System.Windows.Forms.CheckBox
        Me.chkPostCreateNote = New System.Windows.Forms.CheckBox
        Me.chkPostCreateActivity = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cboHistoryResult = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNoteHistory = New System.Windows.Forms.TextBox
        Me.txtRegardingHistory = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtNoteNote = New System.Windows.Forms.TextBox
        Me.cboActivityType = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.groupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.chkTwoFieldonSameLine)
        Me.groupBox1.Location = New System.Drawing.Point(12, 15)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(400, 64)
        Me.groupBox1.TabIndex = 17
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Options"
        '
        'chkTwoFieldonSameLine
        '
        Me.chkTwoFieldonSameLine.AutoSize = True
        Me.chkTwoFieldonSameLine.Location = New System.Drawing.Point(16, 28)
        Me.chkTwoFieldonSameLine.Name = "chkTwoFieldonSameLine"
        Me.chkTwoFieldonSameLine.Size = New System.Drawing.Size(205, 17)
        Me.chkTwoFieldonSameLine.TabIndex = 19
        Me.chkTwoFieldonSameLine.Text = "Address field 1 and 2 on the same line"
        Me.chkTwoFieldonSameLine.UseVisualStyleBackColor = True
        '
        'chkPostCreateHistory
        '
        Me.chkPostCreateHistory.AutoSize = True
        Me.chkPostCreateHistory.Location = New System.Drawing.Point(16, 30)
        Me.chkPostCreateHistory.Name = "chkPostCreateHistory"
        Me.chkPostCreateHistory.Size = New System.Drawing.Size(92, 17)
        Me.chkPostCreateHistory.TabIndex = 18
        Me.chkPostCreateHistory.Text = "Create History"
        Me.chkPostCreateHistory.UseVisualStyleBackColor = True
        '
        'chkPostCreateNote
        '
        Me.chkPostCreateNote.AutoSize = True
        Me.chkPostCreateNote.Location = New System.Drawing.Point(15, 30)
        Me.chkPostCreateNote.Name = "chkPostCreateNote"
        Me.chkPostCreateNote.Size = New System.Drawing.Size(83, 17)
        Me.chkPostCreateNote.TabIndex = 19
        Me.chkPostCreateNote.Text = "Create Note"
        Me.chkPostCreateNote.UseVisualStyleBackColor = True
        '
        'chkPostCreateActivity
        '
        Me.chkPostCreateActivity.AutoSize = True
        Me.chkPostCreateActivity.Location = New System.Drawing.Point(18, 29)
        Me.chkPostCreateActivity.Name = "chkPostCreateActivity"
        Me.chkPostCreateActivity.Size = New System.Drawing.Size(94, 17)
        Me.chkPostCreateActivity.TabIndex = 20
        Me.chkPostCreateActivity.Text = "Create Activity"
        Me.chkPostCreateActivity.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboHistoryResult)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtNoteHistory)
        Me.GroupBox2.Controls.Add(Me.txtRegardingHistory)
        Me.GroupBox2.Controls.Add(Me.chkPostCreateHistory)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 140)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "History Option"
        '
        'cboHistoryResult
        '
        Me.cboHistoryResult.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboHistoryResult.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboHistoryResult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHistoryResult.Location = New System.Drawing.Point(114, 27)
        Me.cboHistoryResult.Name = "cboHistoryResult"
        Me.cboHistoryResult.Size = New System.Drawing.Size(276, 21)
        Me.cboHistoryResult.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(48, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 14)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Details:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(48, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 14)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Regarding:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNoteHistory
        '
        Me.txtNoteHistory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNoteHistory.Location = New System.Drawing.Point(113, 82)
        Me.txtNoteHistory.Multiline = True
        Me.txtNoteHistory.Name = "txtNoteHistory"
        Me.txtNoteHistory.Size = New System.Drawing.Size(277, 46)
        Me.txtNoteHistory.TabIndex = 21
        '
        'txtRegardingHistory
        '
        Me.txtRegardingHistory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRegardingHistory.Location = New System.Drawing.Point(113, 54)
        Me.txtRegardingHistory.Multiline = True
        Me.txtRegardingHistory.Name = "txtRegardingHistory"
        Me.txtRegardingHistory.Size = New System.Drawing.Size(277, 22)
        Me.txtRegardingHistory.TabIndex = 4
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Location = New System.Drawing.Point(131, 427)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(134, 40)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "Save and Close"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(283, 427)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(133, 37)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtNoteNote
        '
        Me.txtNoteNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNoteNote.Location = New System.Drawing.Point(112, 30)
        Me.txtNoteNote.Multiline = True
        Me.txtNoteNote.Name = "txtNoteNote"
        Me.txtNoteNote.Size = New System.Drawing.Size(277, 46)
        Me.txtNoteNote.TabIndex = 24
        '
        'cboActivityType
        '
        Me.cboActivityType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboActivityType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboActivityType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActivityType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboActivityType.Location = New System.Drawing.Point(112, 26)
        Me.cboActivityType.Name = "cboActivityType"
        Me.cboActivityType.Size = New System.Drawing.Size(277, 21)
        Me.cboActivityType.TabIndex = 26
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboActivityType)
        Me.GroupBox3.Controls.Add(Me.chkPostCreateActivity)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 338)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(400, 65)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Activity Options"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtNoteNote)
        Me.GroupBox5.Controls.Add(Me.chkPostCreateNote)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 242)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(400, 90)
        Me.GroupBox5.TabIndex = 19
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Note Options"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(429, 477)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dymo Options"
        Me.TopMost = True
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPostCreateHistory As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostCreateNote As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostCreateActivity As System.Windows.Forms.CheckBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents txtNoteHistory As System.Windows.Forms.TextBox
    Private WithEvents txtRegardingHistory As System.Windows.Forms.TextBox
    Private WithEvents txtNoteNote As System.Windows.Forms.TextBox
    Private WithEvents cboActivityType As System.Windows.Forms.ComboBox
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTwoFieldonSameLine As System.Windows.Forms.CheckBox
    Private WithEvents cboHistoryResult As System.Windows.Forms.ComboBox

End Class
