<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridExSchedule
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GridEXTasks As Janus.Windows.GridEX.GridEX
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEXTasks_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridExSchedule))
        Me.GridEXTasks = New Janus.Windows.GridEX.GridEX
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.rtfControl = New System.Windows.Forms.RichTextBox
        CType(Me.GridEXTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEXTasks
        '
        Me.GridEXTasks.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXTasks.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEXTasks.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        GridEXTasks_DesignTimeLayout.LayoutString = resources.GetString("GridEXTasks_DesignTimeLayout.LayoutString")
        Me.GridEXTasks.DesignTimeLayout = GridEXTasks_DesignTimeLayout
        Me.GridEXTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXTasks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXTasks.FrozenColumns = 1
        Me.GridEXTasks.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEXTasks.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEXTasks.GroupByBoxFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridEXTasks.GroupByBoxInfoFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEXTasks.GroupByBoxInfoFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridEXTasks.GroupByBoxVisible = False
        Me.GridEXTasks.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEXTasks.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridEXTasks.ImageList = Me.imgGridEx
        Me.GridEXTasks.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.ContainsWildcard
        Me.GridEXTasks.Location = New System.Drawing.Point(0, 0)
        Me.GridEXTasks.Name = "GridEXTasks"
        Me.GridEXTasks.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEXTasks.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXTasks.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEXTasks.Size = New System.Drawing.Size(984, 248)
        Me.GridEXTasks.TabIndex = 9
        Me.GridEXTasks.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEXTasks.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'imgGridEx
        '
        Me.imgGridEx.ImageStream = CType(resources.GetObject("imgGridEx.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgGridEx.TransparentColor = System.Drawing.Color.Magenta
        Me.imgGridEx.Images.SetKeyName(0, "")
        Me.imgGridEx.Images.SetKeyName(1, "")
        Me.imgGridEx.Images.SetKeyName(2, "")
        Me.imgGridEx.Images.SetKeyName(3, "")
        Me.imgGridEx.Images.SetKeyName(4, "")
        Me.imgGridEx.Images.SetKeyName(5, "")
        Me.imgGridEx.Images.SetKeyName(6, "")
        '
        'rtfControl
        '
        Me.rtfControl.Location = New System.Drawing.Point(592, 80)
        Me.rtfControl.Name = "rtfControl"
        Me.rtfControl.Size = New System.Drawing.Size(80, 56)
        Me.rtfControl.TabIndex = 16
        Me.rtfControl.Text = "RichTextBox1"
        Me.rtfControl.Visible = False
        '
        'usrGridExSchedule
        '
        Me.Controls.Add(Me.rtfControl)
        Me.Controls.Add(Me.GridEXTasks)
        Me.Name = "usrGridExSchedule"
        Me.Size = New System.Drawing.Size(984, 248)
        CType(Me.GridEXTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtfControl As System.Windows.Forms.RichTextBox
End Class
