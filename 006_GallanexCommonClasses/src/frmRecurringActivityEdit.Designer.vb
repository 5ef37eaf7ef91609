<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecurringActivityEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecurringActivityEdit))
        Me.rdbAll = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblInfo = New System.Windows.Forms.Label
        Me.rdbOccurrence = New System.Windows.Forms.RadioButton
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 135)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(393, 65)
        '
        'rdbAll
        '
        Me.rdbAll.BackColor = System.Drawing.Color.Transparent
        Me.rdbAll.Location = New System.Drawing.Point(60, 95)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(204, 16)
        Me.rdbAll.TabIndex = 15
        Me.rdbAll.Text = "Edit all occurences"
        Me.rdbAll.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(114, 17)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(130, 36)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(251, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Location = New System.Drawing.Point(57, 22)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(256, 32)
        Me.lblInfo.TabIndex = 14
        Me.lblInfo.Text = "This is a recurring activity. Edit only this occurrence or all occurrences?"
        '
        'rdbOccurrence
        '
        Me.rdbOccurrence.BackColor = System.Drawing.Color.Transparent
        Me.rdbOccurrence.Checked = True
        Me.rdbOccurrence.Location = New System.Drawing.Point(60, 71)
        Me.rdbOccurrence.Name = "rdbOccurrence"
        Me.rdbOccurrence.Size = New System.Drawing.Size(204, 16)
        Me.rdbOccurrence.TabIndex = 16
        Me.rdbOccurrence.TabStop = True
        Me.rdbOccurrence.Text = "Edit this occurrence"
        Me.rdbOccurrence.UseVisualStyleBackColor = False
        '
        'pictureBox1
        '
        Me.pictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(19, 22)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureBox1.TabIndex = 17
        Me.pictureBox1.TabStop = False
        '
        'frmRecurringActivityEdit
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(393, 200)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.rdbOccurrence)
        Me.Controls.Add(Me.rdbAll)
        Me.Name = "frmRecurringActivityEdit"
        Me.Text = "Edit Recurring Activity"
        Me.Controls.SetChildIndex(Me.rdbAll, 0)
        Me.Controls.SetChildIndex(Me.rdbOccurrence, 0)
        Me.Controls.SetChildIndex(Me.pictureBox1, 0)
        Me.Controls.SetChildIndex(Me.lblInfo, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents rdbOccurrence As System.Windows.Forms.RadioButton
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
End Class
