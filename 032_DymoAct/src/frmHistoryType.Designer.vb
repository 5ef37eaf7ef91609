<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistoryType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHistoryType))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboHistoryResult = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNoteHistory = New System.Windows.Forms.TextBox()
        Me.txtRegardingHistory = New System.Windows.Forms.TextBox()
        Me.chkPostCreateHistory = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboHistoryResult)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtNoteHistory)
        Me.GroupBox2.Controls.Add(Me.txtRegardingHistory)
        Me.GroupBox2.Controls.Add(Me.chkPostCreateHistory)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 70)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 140)
        Me.GroupBox2.TabIndex = 19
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Location = New System.Drawing.Point(131, 231)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(134, 40)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save and Close"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(272, 233)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(133, 37)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(339, 29)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Select your history type when printing a Dymo label"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmHistoryType
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(427, 283)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHistoryType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select History Type"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents GroupBox2 As GroupBox
    Private WithEvents cboHistoryResult As ComboBox
    Private WithEvents Label5 As Label
    Private WithEvents Label4 As Label
    Private WithEvents txtNoteHistory As TextBox
    Private WithEvents txtRegardingHistory As TextBox
    Friend WithEvents chkPostCreateHistory As CheckBox
    Private WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
    Private WithEvents Label1 As Label
End Class
