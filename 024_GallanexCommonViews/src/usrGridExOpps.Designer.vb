<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridExOpps
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEX_Opps_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridExOpps))
        GridEX_Opps_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.GridEX_Opps = New Janus.Windows.GridEX.GridEX
        CType(Me.GridEX_Opps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'GridEX_Opps
        '
        Me.GridEX_Opps.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_Opps.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_Opps.BackColor = System.Drawing.Color.White
        Me.GridEX_Opps.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Opps.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><FilterRowInfoText>" & _
            "Enter text on this line, then hit the 'Enter' key</FilterRowInfoText></Localizab" & _
            "leData>"
        Me.GridEX_Opps.ColumnAutoResize = True
        GridEX_Opps_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Opps_DesignTimeLayout.LayoutString")
        Me.GridEX_Opps.DesignTimeLayout = GridEX_Opps_DesignTimeLayout
        Me.GridEX_Opps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Opps.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.GridEX_Opps.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Opps.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Opps.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.GroupByBoxFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.GroupByBoxInfoFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.GroupByBoxInfoFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.GroupByBoxVisible = False
        Me.GridEX_Opps.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Opps.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_Opps.ImageList = Me.imgGridEx
        Me.GridEX_Opps.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithCurrentColumn
        Me.GridEX_Opps.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Opps.Name = "GridEX_Opps"
        Me.GridEX_Opps.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Default
        Me.GridEX_Opps.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX_Opps.Size = New System.Drawing.Size(1088, 247)
        Me.GridEX_Opps.TabIndex = 17
        Me.GridEX_Opps.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX_Opps.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'usrGridExOpps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridEX_Opps)
        Me.Name = "usrGridExOpps"
        Me.Size = New System.Drawing.Size(1088, 247)
        CType(Me.GridEX_Opps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents GridEX_Opps As Janus.Windows.GridEX.GridEX
End Class
