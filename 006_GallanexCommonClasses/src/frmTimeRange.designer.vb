<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeRange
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
        Me.lstTime = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lstTime
        '
        Me.lstTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTime.FormattingEnabled = True
        Me.lstTime.Location = New System.Drawing.Point(0, 0)
        Me.lstTime.Name = "lstTime"
        Me.lstTime.Size = New System.Drawing.Size(158, 154)
        Me.lstTime.TabIndex = 0
        '
        'frmTimeRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(158, 154)
        Me.Controls.Add(Me.lstTime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmTimeRange"
        Me.Text = "frmTimeRange"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstTime As System.Windows.Forms.ListBox
End Class
