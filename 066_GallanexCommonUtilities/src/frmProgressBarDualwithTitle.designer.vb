<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgressBarDualwithTitle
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
		Me.lbl2 = New System.Windows.Forms.Label
		Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
		Me.lblTitle = New System.Windows.Forms.Label
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'lbl2
		'
		Me.lbl2.Location = New System.Drawing.Point(21, 117)
		Me.lbl2.Name = "lbl2"
		Me.lbl2.Size = New System.Drawing.Size(293, 15)
		Me.lbl2.TabIndex = 9
		Me.lbl2.Text = "Analysing"
		'
		'ProgressBar2
		'
		Me.ProgressBar2.Location = New System.Drawing.Point(23, 86)
		Me.ProgressBar2.Maximum = 4
		Me.ProgressBar2.Name = "ProgressBar2"
		Me.ProgressBar2.Size = New System.Drawing.Size(369, 28)
		Me.ProgressBar2.Step = 1
		Me.ProgressBar2.TabIndex = 8
		Me.ProgressBar2.Value = 1
		'
		'lblTitle
		'
		Me.lblTitle.BackColor = System.Drawing.Color.Transparent
		Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTitle.Location = New System.Drawing.Point(21, 50)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(306, 20)
		Me.lblTitle.TabIndex = 6
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(24, 21)
		Me.ProgressBar1.Maximum = 4
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(369, 29)
		Me.ProgressBar1.Step = 1
		Me.ProgressBar1.TabIndex = 5
		Me.ProgressBar1.Value = 1
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(4, 156)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(409, 20)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "Press 'Escape' key to stop at next table"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmProgressBarDualwithTitle
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(407, 186)
		Me.Controls.Add(Me.lbl2)
		Me.Controls.Add(Me.ProgressBar2)
		Me.Controls.Add(Me.lblTitle)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmProgressBarDualwithTitle"
		Me.Text = "Progress"
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents lbl2 As System.Windows.Forms.Label
	Public WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents Label1 As System.Windows.Forms.Label

End Class
