<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrAppointmentInvitationStatus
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
        Me.components = New System.ComponentModel.Container
        Dim GridEx_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAppointmentInvitationStatus))
        GridEx_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.ImageListAppointments = New System.Windows.Forms.ImageList(Me.components)
        Me.GridEx = New Janus.Windows.GridEX.GridEX()
        CType(Me.GridEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageListAppointments
        '
        Me.ImageListAppointments.ImageStream = CType(resources.GetObject("ImageListAppointments.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListAppointments.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListAppointments.Images.SetKeyName(0, "Green")
        Me.ImageListAppointments.Images.SetKeyName(1, "Yellow")
        Me.ImageListAppointments.Images.SetKeyName(2, "RedFlag")
        Me.ImageListAppointments.Images.SetKeyName(3, "Red")
        '
        'GridEx
        '
        Me.GridEx.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEx.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.GridEx.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEx.ColumnAutoResize = True
        GridEx_DesignTimeLayout.LayoutString = resources.GetString("GridEx_DesignTimeLayout.LayoutString")
        Me.GridEx.DesignTimeLayout = GridEx_DesignTimeLayout
        Me.GridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEx.EmptyRows = True
        Me.GridEx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEx.GroupByBoxVisible = False
        Me.GridEx.ImageList = Me.ImageListAppointments
        Me.GridEx.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.InCurrentColumn
        Me.GridEx.Location = New System.Drawing.Point(0, 0)
        Me.GridEx.Name = "GridEx"
        Me.GridEx.SettingsKey = "usrAttachtoList"
        Me.GridEx.Size = New System.Drawing.Size(270, 116)
        Me.GridEx.TabIndex = 21
        Me.GridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'usrAppointmentInvitationStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridEx)
        Me.Name = "usrAppointmentInvitationStatus"
        Me.Size = New System.Drawing.Size(270, 116)
        CType(Me.GridEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageListAppointments As System.Windows.Forms.ImageList
    Friend WithEvents GridEx As Janus.Windows.GridEX.GridEX

End Class
