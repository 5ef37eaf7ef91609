<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmError))
        Me.txtRoutine = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.uiBtnCopy = New System.Windows.Forms.Button
        Me.uiBtnNo = New System.Windows.Forms.Button
        Me.uiBtnYes = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.uibtnViewLog = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRoutine
        '
        Me.txtRoutine.BackColor = System.Drawing.SystemColors.Info
        Me.txtRoutine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoutine.Location = New System.Drawing.Point(53, 23)
        Me.txtRoutine.Multiline = True
        Me.txtRoutine.Name = "txtRoutine"
        Me.txtRoutine.ReadOnly = True
        Me.txtRoutine.Size = New System.Drawing.Size(419, 50)
        Me.txtRoutine.TabIndex = 37
        Me.txtRoutine.Text = "txtRoutine"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 23)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(37, 39)
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'uiBtnCopy
        '
        Me.uiBtnCopy.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCopy.Location = New System.Drawing.Point(113, 125)
        Me.uiBtnCopy.Name = "uiBtnCopy"
        Me.uiBtnCopy.Size = New System.Drawing.Size(108, 26)
        Me.uiBtnCopy.TabIndex = 31
        Me.uiBtnCopy.Text = "Copy to Clipboard"
        Me.uiBtnCopy.UseVisualStyleBackColor = False
        '
        'uiBtnNo
        '
        Me.uiBtnNo.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.uiBtnNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNo.Location = New System.Drawing.Point(383, 125)
        Me.uiBtnNo.Name = "uiBtnNo"
        Me.uiBtnNo.Size = New System.Drawing.Size(93, 26)
        Me.uiBtnNo.TabIndex = 28
        Me.uiBtnNo.Text = "&No"
        Me.uiBtnNo.UseVisualStyleBackColor = False
        '
        'uiBtnYes
        '
        Me.uiBtnYes.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.uiBtnYes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnYes.Location = New System.Drawing.Point(277, 125)
        Me.uiBtnYes.Name = "uiBtnYes"
        Me.uiBtnYes.Size = New System.Drawing.Size(93, 26)
        Me.uiBtnYes.TabIndex = 44
        Me.uiBtnYes.Text = "&Yes"
        Me.uiBtnYes.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(279, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 13)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Would you like to correct?"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(446, 0)
        Me.RichTextBox1.TabIndex = 46
        Me.RichTextBox1.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 166)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(460, 0)
        Me.TabControl1.TabIndex = 47
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RichTextBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(452, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.RichTextBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(452, 0)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(446, 0)
        Me.RichTextBox2.TabIndex = 47
        Me.RichTextBox2.Text = ""
        '
        'uibtnViewLog
        '
        Me.uibtnViewLog.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnViewLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnViewLog.Location = New System.Drawing.Point(12, 125)
        Me.uibtnViewLog.Name = "uibtnViewLog"
        Me.uibtnViewLog.Size = New System.Drawing.Size(95, 26)
        Me.uibtnViewLog.TabIndex = 49
        Me.uibtnViewLog.Text = "View Log >"
        Me.uibtnViewLog.UseVisualStyleBackColor = False
        '
        'frmError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(484, 162)
        Me.Controls.Add(Me.uibtnViewLog)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiBtnYes)
        Me.Controls.Add(Me.txtRoutine)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.uiBtnCopy)
        Me.Controls.Add(Me.uiBtnNo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ACT DependentDLLS.XML"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRoutine As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents uiBtnCopy As System.Windows.Forms.Button
    Friend WithEvents uiBtnNo As System.Windows.Forms.Button
    Friend WithEvents uiBtnYes As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents uibtnViewLog As System.Windows.Forms.Button
End Class
