Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class usrDateTimeRange
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrDateTimeRange))
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.cboDurationValue = New Janus.Windows.EditControls.UIComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bcStartTime = New System.Windows.Forms.DateTimePicker()
        Me.bcStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TimeSpanEdit1 = New DevExpress.XtraEditors.TimeSpanEdit()
        Me.UiBtnPlay = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dteStartTime = New DevExpress.XtraEditors.DateEdit()
        Me.dteStartDate = New DevExpress.XtraEditors.DateEdit()
        Me.lblTime = New DevExpress.XtraEditors.LabelControl()
        Me.lblDuration = New DevExpress.XtraEditors.LabelControl()
        Me.lblDate = New DevExpress.XtraEditors.LabelControl()
        Me.lblDurationMinutes = New DevExpress.XtraEditors.LabelControl()
        CType(Me.TimeSpanEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteStartTime.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteStartTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dteStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartDate.ForeColor = System.Drawing.Color.DarkGray
        Me.lblStartDate.Location = New System.Drawing.Point(2, 1)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(30, 13)
        Me.lblStartDate.TabIndex = 6
        Me.lblStartDate.Text = "Date"
        '
        'cboDurationValue
        '
        Me.cboDurationValue.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cboDurationValue.Location = New System.Drawing.Point(267, 17)
        Me.cboDurationValue.Name = "cboDurationValue"
        Me.cboDurationValue.Size = New System.Drawing.Size(167, 27)
        Me.cboDurationValue.TabIndex = 8
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Menu
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ComboBox1.Location = New System.Drawing.Point(477, 17)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(170, 27)
        Me.ComboBox1.TabIndex = 86
        '
        'Timer1
        '
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkGray
        Me.Label1.Location = New System.Drawing.Point(479, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Running Time"
        '
        'bcStartTime
        '
        Me.bcStartTime.CustomFormat = "HH:00"
        Me.bcStartTime.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.bcStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.bcStartTime.Location = New System.Drawing.Point(133, 19)
        Me.bcStartTime.Name = "bcStartTime"
        Me.bcStartTime.Size = New System.Drawing.Size(113, 27)
        Me.bcStartTime.TabIndex = 13
        '
        'bcStartDate
        '
        Me.bcStartDate.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.bcStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.bcStartDate.Location = New System.Drawing.Point(3, 19)
        Me.bcStartDate.Name = "bcStartDate"
        Me.bcStartDate.Size = New System.Drawing.Size(120, 27)
        Me.bcStartDate.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkGray
        Me.Label2.Location = New System.Drawing.Point(135, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Time"
        '
        'TimeSpanEdit1
        '
        Me.TimeSpanEdit1.EditValue = System.TimeSpan.Parse("00:00:00")
        Me.TimeSpanEdit1.Location = New System.Drawing.Point(247, 103)
        Me.TimeSpanEdit1.Name = "TimeSpanEdit1"
        Me.TimeSpanEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeSpanEdit1.Properties.Appearance.Options.UseFont = True
        Me.TimeSpanEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TimeSpanEdit1.Properties.EditValueChangedDelay = 1
        Me.TimeSpanEdit1.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.TimeSpanEdit1.Properties.MaskSettings.Set("mask", "")
        Me.TimeSpanEdit1.Size = New System.Drawing.Size(91, 26)
        Me.TimeSpanEdit1.TabIndex = 97
        '
        'UiBtnPlay
        '
        Me.UiBtnPlay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.UiBtnPlay.ImageKey = "Start"
        Me.UiBtnPlay.ImageList = Me.ImageList1
        Me.UiBtnPlay.Location = New System.Drawing.Point(335, 103)
        Me.UiBtnPlay.Name = "UiBtnPlay"
        Me.UiBtnPlay.Size = New System.Drawing.Size(18, 26)
        Me.UiBtnPlay.TabIndex = 95
        Me.UiBtnPlay.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Start")
        Me.ImageList1.Images.SetKeyName(1, "Stop")
        '
        'dteStartTime
        '
        Me.dteStartTime.EditValue = Nothing
        Me.dteStartTime.Location = New System.Drawing.Point(163, 103)
        Me.dteStartTime.Name = "dteStartTime"
        Me.dteStartTime.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dteStartTime.Properties.Appearance.Options.UseFont = True
        Me.dteStartTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DateTime)})
        Me.dteStartTime.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteStartTime.Properties.UseAdvancedMode = DevExpress.Utils.DefaultBoolean.[True]
        Me.dteStartTime.Size = New System.Drawing.Size(85, 26)
        Me.dteStartTime.TabIndex = 94
        '
        'dteStartDate
        '
        Me.dteStartDate.EditValue = Nothing
        Me.dteStartDate.Location = New System.Drawing.Point(56, 103)
        Me.dteStartDate.Name = "dteStartDate"
        Me.dteStartDate.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dteStartDate.Properties.Appearance.Options.UseFont = True
        Me.dteStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteStartDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dteStartDate.Size = New System.Drawing.Size(108, 26)
        Me.dteStartDate.TabIndex = 93
        '
        'lblTime
        '
        Me.lblTime.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Appearance.Options.UseFont = True
        Me.lblTime.Location = New System.Drawing.Point(167, 88)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(29, 16)
        Me.lblTime.TabIndex = 99
        Me.lblTime.Text = "Time"
        '
        'lblDuration
        '
        Me.lblDuration.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.Appearance.Options.UseFont = True
        Me.lblDuration.Location = New System.Drawing.Point(250, 88)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(48, 16)
        Me.lblDuration.TabIndex = 100
        Me.lblDuration.Text = "Duration"
        '
        'lblDate
        '
        Me.lblDate.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Appearance.Options.UseFont = True
        Me.lblDate.Location = New System.Drawing.Point(60, 88)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(26, 16)
        Me.lblDate.TabIndex = 98
        Me.lblDate.Text = "Date"
        '
        'lblDurationMinutes
        '
        Me.lblDurationMinutes.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDurationMinutes.Appearance.Options.UseFont = True
        Me.lblDurationMinutes.Location = New System.Drawing.Point(250, 130)
        Me.lblDurationMinutes.Name = "lblDurationMinutes"
        Me.lblDurationMinutes.Size = New System.Drawing.Size(105, 16)
        Me.lblDurationMinutes.TabIndex = 96
        Me.lblDurationMinutes.Text = "lblDurationMinutes"
        '
        'usrDateTimeRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TimeSpanEdit1)
        Me.Controls.Add(Me.UiBtnPlay)
        Me.Controls.Add(Me.dteStartTime)
        Me.Controls.Add(Me.dteStartDate)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblDurationMinutes)
        Me.Controls.Add(Me.bcStartDate)
        Me.Controls.Add(Me.bcStartTime)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.cboDurationValue)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "usrDateTimeRange"
        Me.Size = New System.Drawing.Size(748, 221)
        CType(Me.TimeSpanEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteStartTime.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteStartTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dteStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents cboDurationValue As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents bcStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents bcStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TimeSpanEdit1 As DevExpress.XtraEditors.TimeSpanEdit
    Friend WithEvents UiBtnPlay As Button
    Friend WithEvents dteStartTime As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dteStartDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblTime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDuration As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDurationMinutes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageList1 As ImageList
End Class
