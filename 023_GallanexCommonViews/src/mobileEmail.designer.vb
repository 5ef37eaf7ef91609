<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mobileEmail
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mobileEmail))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImageCalendar = New System.Windows.Forms.ImageList(Me.components)
        Me.btnToday = New System.Windows.Forms.Button()
        Me.btnWorkWeek = New System.Windows.Forms.Button()
        Me.btnWeek = New System.Windows.Forms.Button()
        Me.btnMonth = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(296, 557)
        Me.SplitContainer1.SplitterDistance = 399
        Me.SplitContainer1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnMonth)
        Me.Panel1.Controls.Add(Me.btnWeek)
        Me.Panel1.Controls.Add(Me.btnWorkWeek)
        Me.Panel1.Controls.Add(Me.btnToday)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 32)
        Me.Panel1.TabIndex = 0
        '
        'ImageCalendar
        '
        Me.ImageCalendar.ImageStream = CType(resources.GetObject("ImageCalendar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageCalendar.TransparentColor = System.Drawing.Color.White
        Me.ImageCalendar.Images.SetKeyName(0, "InterfaceToolKit.bmp")
        Me.ImageCalendar.Images.SetKeyName(1, "database_refresh.png")
        Me.ImageCalendar.Images.SetKeyName(2, "group_key.png")
        Me.ImageCalendar.Images.SetKeyName(3, "database_gear.png")
        Me.ImageCalendar.Images.SetKeyName(4, "key_add.png")
        Me.ImageCalendar.Images.SetKeyName(5, "key_delete.png")
        Me.ImageCalendar.Images.SetKeyName(6, "network_folder.png")
        Me.ImageCalendar.Images.SetKeyName(7, "document_info.png")
        Me.ImageCalendar.Images.SetKeyName(8, "Metro_help24.png")
        '
        'btnToday
        '
        Me.btnToday.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnToday.Location = New System.Drawing.Point(0, 0)
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(57, 32)
        Me.btnToday.TabIndex = 0
        Me.btnToday.Text = "Today"
        Me.btnToday.UseVisualStyleBackColor = True
        '
        'btnWorkWeek
        '
        Me.btnWorkWeek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWorkWeek.Location = New System.Drawing.Point(56, 0)
        Me.btnWorkWeek.Name = "btnWorkWeek"
        Me.btnWorkWeek.Size = New System.Drawing.Size(57, 32)
        Me.btnWorkWeek.TabIndex = 1
        Me.btnWorkWeek.Text = "Work"
        Me.btnWorkWeek.UseVisualStyleBackColor = True
        '
        'btnWeek
        '
        Me.btnWeek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWeek.Location = New System.Drawing.Point(112, 0)
        Me.btnWeek.Name = "btnWeek"
        Me.btnWeek.Size = New System.Drawing.Size(57, 32)
        Me.btnWeek.TabIndex = 2
        Me.btnWeek.Text = "Week"
        Me.btnWeek.UseVisualStyleBackColor = True
        '
        'btnMonth
        '
        Me.btnMonth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMonth.Location = New System.Drawing.Point(168, 0)
        Me.btnMonth.Name = "btnMonth"
        Me.btnMonth.Size = New System.Drawing.Size(57, 32)
        Me.btnMonth.TabIndex = 3
        Me.btnMonth.Text = "Month"
        Me.btnMonth.UseVisualStyleBackColor = True
        '
        'usrViewCalendarMobile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "usrViewCalendarMobile"
        Me.Size = New System.Drawing.Size(296, 557)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnMonth As System.Windows.Forms.Button
    Friend WithEvents btnWeek As System.Windows.Forms.Button
    Friend WithEvents btnWorkWeek As System.Windows.Forms.Button
    Friend WithEvents btnToday As System.Windows.Forms.Button
    Friend WithEvents ImageCalendar As System.Windows.Forms.ImageList
End Class
