<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateTimePickerNullable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateTimePickerNullable))
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox
        Me.btnCal = New System.Windows.Forms.Panel
        Me.cboTime = New System.Windows.Forms.ComboBox
        Me.lblAge = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.AsciiOnly = True
        Me.MaskedTextBox1.BeepOnError = True
        Me.MaskedTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskedTextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MaskedTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.MaskedTextBox1.Mask = "00/00/0000"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(246, 20)
        Me.MaskedTextBox1.TabIndex = 0
        Me.MaskedTextBox1.ValidatingType = GetType(Date)
        '
        'btnCal
        '
        Me.btnCal.BackColor = System.Drawing.Color.Transparent
        Me.btnCal.BackgroundImage = CType(resources.GetObject("btnCal.BackgroundImage"), System.Drawing.Image)
        Me.btnCal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCal.Location = New System.Drawing.Point(76, 3)
        Me.btnCal.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCal.Name = "btnCal"
        Me.btnCal.Size = New System.Drawing.Size(20, 20)
        Me.btnCal.TabIndex = 2
        '
        'cboTime
        '
        Me.cboTime.FormattingEnabled = True
        Me.cboTime.Location = New System.Drawing.Point(99, 0)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Size = New System.Drawing.Size(66, 21)
        Me.cboTime.TabIndex = 4
        Me.cboTime.Visible = False
        '
        'lblAge
        '
        Me.lblAge.BackColor = System.Drawing.Color.Transparent
        Me.lblAge.Location = New System.Drawing.Point(168, 5)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(74, 13)
        Me.lblAge.TabIndex = 5
        Me.lblAge.Text = "Age"
        '
        'DateTimePickerNullable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblAge)
        Me.Controls.Add(Me.cboTime)
        Me.Controls.Add(Me.btnCal)
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Name = "DateTimePickerNullable"
        Me.Size = New System.Drawing.Size(246, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnCal As System.Windows.Forms.Panel
    Friend WithEvents cboTime As System.Windows.Forms.ComboBox
    Friend WithEvents lblAge As System.Windows.Forms.Label
End Class
