Imports Gallanex.Common.Classes.CustomControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrDateTimePickerRange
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
    Private Sub InitializeComponent()
        Me.cboStartTime = New System.Windows.Forms.ComboBox()
        Me.cboEndTime = New System.Windows.Forms.ComboBox()
        Me.chkUseBanner = New System.Windows.Forms.CheckBox()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.cboDuration = New System.Windows.Forms.ComboBox()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.dtPickerStartTime = New Gallanex.Common.Classes.CustomControls.DateTimePickerMicroSoft()
        Me.dtPickerEndTime = New Gallanex.Common.Classes.CustomControls.DateTimePickerMicroSoft()
        Me.chkisTimeless = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cboStartTime
        '
        Me.cboStartTime.FormattingEnabled = True
        Me.cboStartTime.Location = New System.Drawing.Point(112, 16)
        Me.cboStartTime.Name = "cboStartTime"
        Me.cboStartTime.Size = New System.Drawing.Size(92, 21)
        Me.cboStartTime.TabIndex = 2
        '
        'cboEndTime
        '
        Me.cboEndTime.FormattingEnabled = True
        Me.cboEndTime.Location = New System.Drawing.Point(112, 60)
        Me.cboEndTime.Name = "cboEndTime"
        Me.cboEndTime.Size = New System.Drawing.Size(92, 21)
        Me.cboEndTime.TabIndex = 4
        '
        'chkUseBanner
        '
        Me.chkUseBanner.Location = New System.Drawing.Point(210, 60)
        Me.chkUseBanner.Name = "chkUseBanner"
        Me.chkUseBanner.Size = New System.Drawing.Size(92, 19)
        Me.chkUseBanner.TabIndex = 5
        Me.chkUseBanner.Text = "Use Banner"
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblStartDate.Location = New System.Drawing.Point(2, 0)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(69, 13)
        Me.lblStartDate.TabIndex = 6
        Me.lblStartDate.Text = "Start date:"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblEndDate.Location = New System.Drawing.Point(2, 45)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(62, 13)
        Me.lblEndDate.TabIndex = 7
        Me.lblEndDate.Text = "End date:"
        '
        'cboDuration
        '
        Me.cboDuration.FormattingEnabled = True
        Me.cboDuration.Location = New System.Drawing.Point(210, 16)
        Me.cboDuration.Name = "cboDuration"
        Me.cboDuration.Size = New System.Drawing.Size(118, 21)
        Me.cboDuration.TabIndex = 8
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblEndTime.Location = New System.Drawing.Point(112, 45)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(62, 13)
        Me.lblEndTime.TabIndex = 10
        Me.lblEndTime.Text = "End time:"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblStartTime.Location = New System.Drawing.Point(112, 0)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(69, 13)
        Me.lblStartTime.TabIndex = 9
        Me.lblStartTime.Text = "Start time:"
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblDuration.Location = New System.Drawing.Point(210, 0)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(61, 13)
        Me.lblDuration.TabIndex = 11
        Me.lblDuration.Text = "Duration:"
        '
        'dtPickerStartTime
        '
        Me.dtPickerStartTime.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPickerStartTime.Location = New System.Drawing.Point(2, 16)
        Me.dtPickerStartTime.Name = "dtPickerStartTime"
        Me.dtPickerStartTime.Size = New System.Drawing.Size(104, 21)
        Me.dtPickerStartTime.TabIndex = 12
        '
        'dtPickerEndTime
        '
        Me.dtPickerEndTime.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPickerEndTime.Location = New System.Drawing.Point(2, 60)
        Me.dtPickerEndTime.Name = "dtPickerEndTime"
        Me.dtPickerEndTime.Size = New System.Drawing.Size(104, 21)
        Me.dtPickerEndTime.TabIndex = 13
        '
        'chkisTimeless
        '
        Me.chkisTimeless.Location = New System.Drawing.Point(210, 42)
        Me.chkisTimeless.Name = "chkisTimeless"
        Me.chkisTimeless.Size = New System.Drawing.Size(92, 19)
        Me.chkisTimeless.TabIndex = 14
        Me.chkisTimeless.Text = "Timeless"
        '
        'usrDateTimePickerRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Controls.Add(Me.chkisTimeless)
        Me.Controls.Add(Me.dtPickerEndTime)
        Me.Controls.Add(Me.dtPickerStartTime)
        Me.Controls.Add(Me.cboDuration)
        Me.Controls.Add(Me.chkUseBanner)
        Me.Controls.Add(Me.cboEndTime)
        Me.Controls.Add(Me.cboStartTime)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.lblStartTime)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.lblEndTime)
        Me.Controls.Add(Me.lblEndDate)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "usrDateTimePickerRange"
        Me.Size = New System.Drawing.Size(330, 83)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboStartTime As System.Windows.Forms.ComboBox
    Friend WithEvents cboEndTime As System.Windows.Forms.ComboBox
    Friend WithEvents chkUseBanner As System.Windows.Forms.CheckBox
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents cboDuration As System.Windows.Forms.ComboBox
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label

    Friend WithEvents dtPickerStartTime As DateTimePickerMicroSoft
    Friend WithEvents dtPickerEndTime As DateTimePickerMicroSoft
    Friend WithEvents chkisTimeless As System.Windows.Forms.CheckBox

End Class
