<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorActivityButtons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorActivityButtons))
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboActivityType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAnchorField = New System.Windows.Forms.ComboBox()
        Me.numDayOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtButtonText = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboOffsetType = New System.Windows.Forms.ComboBox()
        Me.cboRegarding = New System.Windows.Forms.ComboBox()
        Me.cboTime = New System.Windows.Forms.ComboBox()
        Me.numMinutes = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlExtend = New System.Windows.Forms.Panel()
        Me.chkExtend = New System.Windows.Forms.CheckBox()
        CType(Me.numDayOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExtend.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(207, 277)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(129, 36)
        Me.ButtonCancel.TabIndex = 10
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(59, 277)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(129, 36)
        Me.ButtonOK.TabIndex = 9
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Activity Type:"
        '
        'cboActivityType
        '
        Me.cboActivityType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActivityType.FormattingEnabled = True
        Me.cboActivityType.Items.AddRange(New Object() {"Contacts", "Companies", "Groups"})
        Me.cboActivityType.Location = New System.Drawing.Point(97, 52)
        Me.cboActivityType.Name = "cboActivityType"
        Me.cboActivityType.Size = New System.Drawing.Size(235, 21)
        Me.cboActivityType.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Start Date:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Start Time:"
        '
        'cboAnchorField
        '
        Me.cboAnchorField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAnchorField.FormattingEnabled = True
        Me.cboAnchorField.Items.AddRange(New Object() {"Contacts", "Companies", "Groups"})
        Me.cboAnchorField.Location = New System.Drawing.Point(78, 11)
        Me.cboAnchorField.Name = "cboAnchorField"
        Me.cboAnchorField.Size = New System.Drawing.Size(218, 21)
        Me.cboAnchorField.TabIndex = 3
        '
        'numDayOffset
        '
        Me.numDayOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numDayOffset.Location = New System.Drawing.Point(78, 41)
        Me.numDayOffset.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numDayOffset.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.numDayOffset.Name = "numDayOffset"
        Me.numDayOffset.Size = New System.Drawing.Size(71, 20)
        Me.numDayOffset.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Reguarding:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(29, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Button Text:"
        '
        'txtButtonText
        '
        Me.txtButtonText.Location = New System.Drawing.Point(97, 22)
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Size = New System.Drawing.Size(235, 20)
        Me.txtButtonText.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Date offset:"
        '
        'cboOffsetType
        '
        Me.cboOffsetType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsetType.FormattingEnabled = True
        Me.cboOffsetType.Items.AddRange(New Object() {"Calendar Days", "Business Days"})
        Me.cboOffsetType.Location = New System.Drawing.Point(162, 41)
        Me.cboOffsetType.Name = "cboOffsetType"
        Me.cboOffsetType.Size = New System.Drawing.Size(134, 21)
        Me.cboOffsetType.TabIndex = 5
        '
        'cboRegarding
        '
        Me.cboRegarding.FormattingEnabled = True
        Me.cboRegarding.Items.AddRange(New Object() {"Contacts", "Companies", "Groups"})
        Me.cboRegarding.Location = New System.Drawing.Point(78, 101)
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboRegarding.Size = New System.Drawing.Size(218, 21)
        Me.cboRegarding.TabIndex = 8
        '
        'cboTime
        '
        Me.cboTime.FormattingEnabled = True
        Me.cboTime.ItemHeight = 13
        Me.cboTime.Location = New System.Drawing.Point(78, 71)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Size = New System.Drawing.Size(71, 21)
        Me.cboTime.TabIndex = 6
        '
        'numMinutes
        '
        Me.numMinutes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numMinutes.Location = New System.Drawing.Point(162, 71)
        Me.numMinutes.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numMinutes.Name = "numMinutes"
        Me.numMinutes.Size = New System.Drawing.Size(71, 20)
        Me.numMinutes.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(239, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "minutes"
        '
        'pnlExtend
        '
        Me.pnlExtend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlExtend.Controls.Add(Me.Label8)
        Me.pnlExtend.Controls.Add(Me.Label2)
        Me.pnlExtend.Controls.Add(Me.numMinutes)
        Me.pnlExtend.Controls.Add(Me.Label3)
        Me.pnlExtend.Controls.Add(Me.cboAnchorField)
        Me.pnlExtend.Controls.Add(Me.cboTime)
        Me.pnlExtend.Controls.Add(Me.numDayOffset)
        Me.pnlExtend.Controls.Add(Me.cboRegarding)
        Me.pnlExtend.Controls.Add(Me.Label4)
        Me.pnlExtend.Controls.Add(Me.cboOffsetType)
        Me.pnlExtend.Controls.Add(Me.Label6)
        Me.pnlExtend.Enabled = False
        Me.pnlExtend.Location = New System.Drawing.Point(23, 120)
        Me.pnlExtend.Name = "pnlExtend"
        Me.pnlExtend.Size = New System.Drawing.Size(310, 136)
        Me.pnlExtend.TabIndex = 38
        '
        'chkExtend
        '
        Me.chkExtend.AutoSize = True
        Me.chkExtend.Location = New System.Drawing.Point(97, 90)
        Me.chkExtend.Name = "chkExtend"
        Me.chkExtend.Size = New System.Drawing.Size(249, 17)
        Me.chkExtend.TabIndex = 38
        Me.chkExtend.Text = "Use these values when creating a new activity."
        Me.chkExtend.UseVisualStyleBackColor = True
        '
        'EditorActivityButtons
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(358, 325)
        Me.Controls.Add(Me.chkExtend)
        Me.Controls.Add(Me.pnlExtend)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboActivityType)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorActivityButtons"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor Activity Type"
        CType(Me.numDayOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExtend.ResumeLayout(False)
        Me.pnlExtend.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboActivityType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAnchorField As System.Windows.Forms.ComboBox
    Friend WithEvents numDayOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtButtonText As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboOffsetType As System.Windows.Forms.ComboBox
    Friend WithEvents cboRegarding As System.Windows.Forms.ComboBox
    Friend WithEvents cboTime As System.Windows.Forms.ComboBox
    Friend WithEvents numMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlExtend As System.Windows.Forms.Panel
    Friend WithEvents chkExtend As System.Windows.Forms.CheckBox
End Class
