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
        Me.cboStartTime = New Janus.Windows.EditControls.UIComboBox()
        Me.cboEndTime = New Janus.Windows.EditControls.UIComboBox()
        Me.chkUseBanner = New DevExpress.XtraEditors.CheckEdit()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.cboDuration = New Janus.Windows.EditControls.UIComboBox()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.chkisTimeless = New DevExpress.XtraEditors.CheckEdit()
        Me.bcPickerEndTime = New Gallanex.Common.Classes.CustomControls.BaseControlUIDate()
        Me.bcPickerStartTime = New Gallanex.Common.Classes.CustomControls.BaseControlUIDate()
        CType(Me.chkUseBanner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkisTimeless.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboStartTime
        '
        Me.cboStartTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStartTime.Location = New System.Drawing.Point(118, 14)
        Me.cboStartTime.Name = "cboStartTime"
        Me.cboStartTime.Size = New System.Drawing.Size(96, 23)
        Me.cboStartTime.TabIndex = 2
        '
        'cboEndTime
        '
        Me.cboEndTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEndTime.Location = New System.Drawing.Point(118, 58)
        Me.cboEndTime.Name = "cboEndTime"
        Me.cboEndTime.Size = New System.Drawing.Size(96, 23)
        Me.cboEndTime.TabIndex = 4
        '
        'chkUseBanner
        '
        Me.chkUseBanner.Location = New System.Drawing.Point(225, 63)
        Me.chkUseBanner.Name = "chkUseBanner"
        Me.chkUseBanner.Properties.Appearance.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.chkUseBanner.Properties.Appearance.Options.UseForeColor = True
        Me.chkUseBanner.Properties.Caption = "Use Banner"
        Me.chkUseBanner.Size = New System.Drawing.Size(97, 20)
        Me.chkUseBanner.TabIndex = 5
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartDate.ForeColor = System.Drawing.Color.DarkGray
        Me.lblStartDate.Location = New System.Drawing.Point(-1, 0)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(60, 13)
        Me.lblStartDate.TabIndex = 6
        Me.lblStartDate.Text = "Start date:"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndDate.ForeColor = System.Drawing.Color.DarkGray
        Me.lblEndDate.Location = New System.Drawing.Point(0, 45)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(54, 13)
        Me.lblEndDate.TabIndex = 7
        Me.lblEndDate.Text = "End date:"
        '
        'cboDuration
        '
        Me.cboDuration.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDuration.Location = New System.Drawing.Point(225, 14)
        Me.cboDuration.Name = "cboDuration"
        Me.cboDuration.Size = New System.Drawing.Size(115, 23)
        Me.cboDuration.TabIndex = 8
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndTime.ForeColor = System.Drawing.Color.DarkGray
        Me.lblEndTime.Location = New System.Drawing.Point(118, 45)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(52, 13)
        Me.lblEndTime.TabIndex = 10
        Me.lblEndTime.Text = "End time:"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartTime.ForeColor = System.Drawing.Color.DarkGray
        Me.lblStartTime.Location = New System.Drawing.Point(118, 0)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(58, 13)
        Me.lblStartTime.TabIndex = 9
        Me.lblStartTime.Text = "Start time:"
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.ForeColor = System.Drawing.Color.DarkGray
        Me.lblDuration.Location = New System.Drawing.Point(225, 0)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(52, 13)
        Me.lblDuration.TabIndex = 11
        Me.lblDuration.Text = "Duration:"
        '
        'chkisTimeless
        '
        Me.chkisTimeless.Location = New System.Drawing.Point(225, 45)
        Me.chkisTimeless.Name = "chkisTimeless"
        Me.chkisTimeless.Properties.Appearance.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.chkisTimeless.Properties.Appearance.Options.UseForeColor = True
        Me.chkisTimeless.Properties.Caption = "Timeless"
        Me.chkisTimeless.Size = New System.Drawing.Size(97, 20)
        Me.chkisTimeless.TabIndex = 14
        '
        'bcPickerEndTime
        '
        Me.bcPickerEndTime.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.bcPickerEndTime.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.bcPickerEndTime.BackGroundColor = System.Drawing.Color.White
        Me.bcPickerEndTime.BorderColor = System.Drawing.Color.DarkGray
        Me.bcPickerEndTime.BorderSize = 1
        Me.bcPickerEndTime.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.bcPickerEndTime.CornerDiameter = 4
        Me.bcPickerEndTime.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.DateType
        Me.bcPickerEndTime.DateValue = New Date(CType(0, Long))
        Me.bcPickerEndTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bcPickerEndTime.FontColor = System.Drawing.Color.Black
        Me.bcPickerEndTime.Fonts = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bcPickerEndTime.hasPickList = False
        Me.bcPickerEndTime.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.bcPickerEndTime.isReadOnly = False
        Me.bcPickerEndTime.LabelText = Nothing
        Me.bcPickerEndTime.LabelWidth = 90
        Me.bcPickerEndTime.LayoutFieldText = ""
        Me.bcPickerEndTime.LayoutLabelText = ""
        Me.bcPickerEndTime.Location = New System.Drawing.Point(0, 58)
        Me.bcPickerEndTime.MultiLine = False
        Me.bcPickerEndTime.Name = "bcPickerEndTime"
        Me.bcPickerEndTime.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.bcPickerEndTime.ShowLabel = False
        Me.bcPickerEndTime.Size = New System.Drawing.Size(106, 20)
        Me.bcPickerEndTime.SoftenUnFocus = True
        Me.bcPickerEndTime.TabIndex = 17
        Me.bcPickerEndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.bcPickerEndTime.Value = "End"
        '
        'bcPickerStartTime
        '
        Me.bcPickerStartTime.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.bcPickerStartTime.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.bcPickerStartTime.BackGroundColor = System.Drawing.Color.White
        Me.bcPickerStartTime.BorderColor = System.Drawing.Color.DarkGray
        Me.bcPickerStartTime.BorderSize = 1
        Me.bcPickerStartTime.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.bcPickerStartTime.CornerDiameter = 4
        Me.bcPickerStartTime.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.DateType
        Me.bcPickerStartTime.DateValue = New Date(CType(0, Long))
        Me.bcPickerStartTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bcPickerStartTime.FontColor = System.Drawing.Color.Black
        Me.bcPickerStartTime.Fonts = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bcPickerStartTime.hasPickList = False
        Me.bcPickerStartTime.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.bcPickerStartTime.isReadOnly = False
        Me.bcPickerStartTime.LabelText = Nothing
        Me.bcPickerStartTime.LabelWidth = 90
        Me.bcPickerStartTime.LayoutFieldText = ""
        Me.bcPickerStartTime.LayoutLabelText = ""
        Me.bcPickerStartTime.Location = New System.Drawing.Point(0, 14)
        Me.bcPickerStartTime.MultiLine = False
        Me.bcPickerStartTime.Name = "bcPickerStartTime"
        Me.bcPickerStartTime.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.bcPickerStartTime.ShowLabel = False
        Me.bcPickerStartTime.Size = New System.Drawing.Size(106, 20)
        Me.bcPickerStartTime.SoftenUnFocus = True
        Me.bcPickerStartTime.TabIndex = 16
        Me.bcPickerStartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.bcPickerStartTime.Value = "Start"
        '
        'usrDateTimePickerRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.bcPickerEndTime)
        Me.Controls.Add(Me.bcPickerStartTime)
        Me.Controls.Add(Me.chkisTimeless)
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
        Me.Size = New System.Drawing.Size(340, 90)
        CType(Me.chkUseBanner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkisTimeless.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboStartTime As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboEndTime As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkUseBanner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents cboDuration As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents chkisTimeless As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents bcPickerStartTime As Gallanex.Common.Classes.CustomControls.BaseControlUIDate
    Friend WithEvents bcPickerEndTime As Gallanex.Common.Classes.CustomControls.BaseControlUIDate

End Class
