Partial Class frmError
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblmessage As System.Windows.Forms.Label
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents uiBtnBreak As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSource = New System.Windows.Forms.Label
        Me.lblmessage = New System.Windows.Forms.Label
        Me.uiBtnClose = New System.Windows.Forms.Button
        Me.uiBtnBreak = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.UiButton1 = New System.Windows.Forms.Button
        Me.UiButton2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSource
        '
        Me.lblSource.Location = New System.Drawing.Point(8, 56)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(424, 16)
        Me.lblSource.TabIndex = 0
        Me.lblSource.Text = "source"
        '
        'lblmessage
        '
        Me.lblmessage.Location = New System.Drawing.Point(8, 8)
        Me.lblmessage.Name = "lblmessage"
        Me.lblmessage.Size = New System.Drawing.Size(424, 40)
        Me.lblmessage.TabIndex = 1
        Me.lblmessage.Text = "message"
        '
        'uiBtnClose
        '
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Location = New System.Drawing.Point(344, 80)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnClose.TabIndex = 5
        Me.uiBtnClose.Text = "&Close"
        '
        'uiBtnBreak
        '
        Me.uiBtnBreak.Location = New System.Drawing.Point(264, 80)
        Me.uiBtnBreak.Name = "uiBtnBreak"
        Me.uiBtnBreak.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnBreak.TabIndex = 6
        Me.uiBtnBreak.Text = "&Break"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 152)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(424, 160)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "TextBox1"
        '
        'UiButton1
        '
        Me.UiButton1.Location = New System.Drawing.Point(8, 80)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(75, 23)
        Me.UiButton1.TabIndex = 9
        Me.UiButton1.Text = "&More Info"
        '
        'UiButton2
        '
        Me.UiButton2.Location = New System.Drawing.Point(264, 128)
        Me.UiButton2.Name = "UiButton2"
        Me.UiButton2.Size = New System.Drawing.Size(152, 23)
        Me.UiButton2.TabIndex = 10
        Me.UiButton2.Text = "Copy to Clipboard"
        '
        'frmError
        '
        Me.AcceptButton = Me.uiBtnBreak
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnClose
        Me.ClientSize = New System.Drawing.Size(442, 112)
        Me.Controls.Add(Me.UiButton2)
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.uiBtnBreak)
        Me.Controls.Add(Me.uiBtnClose)
        Me.Controls.Add(Me.lblmessage)
        Me.Controls.Add(Me.lblSource)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CytaRo"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiButton1 As System.Windows.Forms.Button
    Friend WithEvents UiButton2 As System.Windows.Forms.Button
End Class
