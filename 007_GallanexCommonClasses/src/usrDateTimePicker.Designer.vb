<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrDateTimePicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.cboStartTime = New System.Windows.Forms.ComboBox
        Me.pnlDate = New System.Windows.Forms.Panel
        Me.pnlTime = New System.Windows.Forms.Panel
        Me.pnlAge = New System.Windows.Forms.Panel
        Me.txtAge = New System.Windows.Forms.TextBox
        Me.pnlDate.SuspendLayout()
        Me.pnlTime.SuspendLayout()
        Me.pnlAge.SuspendLayout()
        Me.SuspendLayout()
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(119, 21)
        Me.DateTimePicker1.TabIndex = 0
        '
        'cboStartTime
        '
        Me.cboStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboStartTime.FormattingEnabled = True
        Me.cboStartTime.Location = New System.Drawing.Point(0, 0)
        Me.cboStartTime.Name = "cboStartTime"
        Me.cboStartTime.Size = New System.Drawing.Size(92, 21)
        Me.cboStartTime.TabIndex = 2
        '
        'pnlDate
        '
        Me.pnlDate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlDate.Controls.Add(Me.DateTimePicker1)
        Me.pnlDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDate.Location = New System.Drawing.Point(0, 0)
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Size = New System.Drawing.Size(119, 22)
        Me.pnlDate.TabIndex = 5
        '
        'pnlTime
        '
        Me.pnlTime.Controls.Add(Me.cboStartTime)
        Me.pnlTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlTime.Location = New System.Drawing.Point(119, 0)
        Me.pnlTime.Name = "pnlTime"
        Me.pnlTime.Size = New System.Drawing.Size(92, 22)
        Me.pnlTime.TabIndex = 4
        '
        'pnlAge
        '
        Me.pnlAge.BackColor = System.Drawing.Color.DarkGray
        Me.pnlAge.Controls.Add(Me.txtAge)
        Me.pnlAge.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAge.Location = New System.Drawing.Point(211, 0)
        Me.pnlAge.Name = "pnlAge"
        Me.pnlAge.Size = New System.Drawing.Size(75, 22)
        Me.pnlAge.TabIndex = 5
        Me.pnlAge.Visible = False
        '
        'txtAge
        '
        Me.txtAge.BackColor = System.Drawing.SystemColors.Control
        Me.txtAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAge.Location = New System.Drawing.Point(0, 0)
        Me.txtAge.Name = "txtAge"
        Me.txtAge.ReadOnly = True
        Me.txtAge.Size = New System.Drawing.Size(75, 21)
        Me.txtAge.TabIndex = 0
        '
        'usrDateTimePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.pnlDate)
        Me.Controls.Add(Me.pnlTime)
        Me.Controls.Add(Me.pnlAge)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "usrDateTimePicker"
        Me.Size = New System.Drawing.Size(286, 22)
        Me.pnlDate.ResumeLayout(False)
        Me.pnlTime.ResumeLayout(False)
        Me.pnlAge.ResumeLayout(False)
        Me.pnlAge.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboStartTime As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTime As System.Windows.Forms.Panel
    Friend WithEvents pnlAge As System.Windows.Forms.Panel
    Friend WithEvents pnlDate As System.Windows.Forms.Panel
    Friend WithEvents txtAge As System.Windows.Forms.TextBox

End Class
