<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboLabelPrinters = New System.Windows.Forms.ComboBox()
        Me.cboTray = New System.Windows.Forms.ComboBox()
        Me.label6 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.PictureBox1.Location = New System.Drawing.Point(82, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(20, 20, 10, 10)
        Me.PictureBox1.Size = New System.Drawing.Size(539, 327)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(377, 376)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Print"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cboLabelPrinters
        '
        Me.cboLabelPrinters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLabelPrinters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboLabelPrinters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLabelPrinters.BackColor = System.Drawing.Color.White
        Me.cboLabelPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabelPrinters.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboLabelPrinters.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.cboLabelPrinters.Location = New System.Drawing.Point(68, 342)
        Me.cboLabelPrinters.Name = "cboLabelPrinters"
        Me.cboLabelPrinters.Size = New System.Drawing.Size(471, 28)
        Me.cboLabelPrinters.TabIndex = 28
        '
        'cboTray
        '
        Me.cboTray.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTray.BackColor = System.Drawing.Color.White
        Me.cboTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTray.Enabled = False
        Me.cboTray.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboTray.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.cboTray.Items.AddRange(New Object() {"Auto", "Left", "Right"})
        Me.cboTray.Location = New System.Drawing.Point(599, 342)
        Me.cboTray.Name = "cboTray"
        Me.cboTray.Size = New System.Drawing.Size(106, 28)
        Me.cboTray.TabIndex = 29
        '
        'label6
        '
        Me.label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.label6.Location = New System.Drawing.Point(561, 345)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(40, 20)
        Me.label6.TabIndex = 30
        Me.label6.Text = "Tray:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.cboLabelPrinters)
        Me.Controls.Add(Me.cboTray)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Button1 As Button
    Private WithEvents cboLabelPrinters As ComboBox
    Private WithEvents cboTray As ComboBox
    Private WithEvents label6 As Label
End Class
