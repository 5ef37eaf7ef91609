<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLOLEDBDiag
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Me.components = New System.ComponentModel.Container
        Dim GridEXViews_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLOLEDBDiag))
        Me.GridEXViews = New Janus.Windows.GridEX.GridEX
        Me.txtSQLString = New System.Windows.Forms.TextBox
        Me.uiBtnRun = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnClose = New System.Windows.Forms.Button
        Me.uiBtnDataLink = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnShowSQLStatment = New System.Windows.Forms.Button
        Me.pnlSQLConnectionString = New System.Windows.Forms.Panel
        Me.UsrPanelURLGallanex11 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Label5 = New System.Windows.Forms.Label
        Me.uiBtnRunACTDiag = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tmrAutoStart = New System.Windows.Forms.Timer(Me.components)
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlSQLConnectionString.SuspendLayout()
        Me.UsrPanelURLGallanex11.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEXViews
        '
        Me.GridEXViews.AllowCardSizing = False
        Me.GridEXViews.AllowColumnDrag = False
        Me.GridEXViews.AutomaticSort = False
        Me.GridEXViews.ColumnAutoResize = True
        GridEXViews_DesignTimeLayout.LayoutString = resources.GetString("GridEXViews_DesignTimeLayout.LayoutString")
        Me.GridEXViews.DesignTimeLayout = GridEXViews_DesignTimeLayout
        Me.GridEXViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXViews.EmptyRows = True
        Me.GridEXViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXViews.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXViews.GroupByBoxVisible = False
        Me.GridEXViews.HeaderFormatStyle.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.GridEXViews.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEXViews.Location = New System.Drawing.Point(0, 0)
        Me.GridEXViews.Name = "GridEXViews"
        Me.GridEXViews.SelectedFormatStyle.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.GridEXViews.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.Khaki
        Me.GridEXViews.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.ForwardDiagonal
        Me.GridEXViews.SelectedFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEXViews.Size = New System.Drawing.Size(937, 281)
        Me.GridEXViews.TabIndex = 6
        '
        'txtSQLString
        '
        Me.txtSQLString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLString.Location = New System.Drawing.Point(14, 32)
        Me.txtSQLString.Multiline = True
        Me.txtSQLString.Name = "txtSQLString"
        Me.txtSQLString.Size = New System.Drawing.Size(907, 36)
        Me.txtSQLString.TabIndex = 7
        '
        'uiBtnRun
        '
        Me.uiBtnRun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnRun.ImageKey = "Diag_FlagGreen.bmp"
        Me.uiBtnRun.ImageList = Me.ImageList1
        Me.uiBtnRun.Location = New System.Drawing.Point(15, 11)
        Me.uiBtnRun.Name = "uiBtnRun"
        Me.uiBtnRun.Size = New System.Drawing.Size(150, 40)
        Me.uiBtnRun.TabIndex = 9
        Me.uiBtnRun.Text = "    Run Again"
        Me.uiBtnRun.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Diag_CheckeredFlag.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Diag_Failed.png")
        Me.ImageList1.Images.SetKeyName(2, "Diag_FlagGreen.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Diag_SQL.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Diag_SQLStatment.bmp")
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(802, 11)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(123, 40)
        Me.uiBtnClose.TabIndex = 10
        Me.uiBtnClose.Text = "Close"
        Me.uiBtnClose.UseVisualStyleBackColor = True
        '
        'uiBtnDataLink
        '
        Me.uiBtnDataLink.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnDataLink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnDataLink.ImageKey = "Diag_SQL.bmp"
        Me.uiBtnDataLink.ImageList = Me.ImageList1
        Me.uiBtnDataLink.Location = New System.Drawing.Point(171, 11)
        Me.uiBtnDataLink.Name = "uiBtnDataLink"
        Me.uiBtnDataLink.Size = New System.Drawing.Size(144, 40)
        Me.uiBtnDataLink.TabIndex = 11
        Me.uiBtnDataLink.Text = "       Open Data Link"
        Me.uiBtnDataLink.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnShowSQLStatment)
        Me.Panel1.Controls.Add(Me.uiBtnDataLink)
        Me.Panel1.Controls.Add(Me.uiBtnRun)
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 496)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(937, 59)
        Me.Panel1.TabIndex = 13
        '
        'uiBtnShowSQLStatment
        '
        Me.uiBtnShowSQLStatment.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnShowSQLStatment.Image = CType(resources.GetObject("uiBtnShowSQLStatment.Image"), System.Drawing.Image)
        Me.uiBtnShowSQLStatment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnShowSQLStatment.Location = New System.Drawing.Point(328, 11)
        Me.uiBtnShowSQLStatment.Name = "uiBtnShowSQLStatment"
        Me.uiBtnShowSQLStatment.Size = New System.Drawing.Size(182, 40)
        Me.uiBtnShowSQLStatment.TabIndex = 15
        Me.uiBtnShowSQLStatment.Text = "       Save SQL Statement"
        Me.uiBtnShowSQLStatment.UseVisualStyleBackColor = True
        '
        'pnlSQLConnectionString
        '
        Me.pnlSQLConnectionString.Controls.Add(Me.UsrPanelURLGallanex11)
        Me.pnlSQLConnectionString.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSQLConnectionString.Location = New System.Drawing.Point(0, 417)
        Me.pnlSQLConnectionString.Name = "pnlSQLConnectionString"
        Me.pnlSQLConnectionString.Size = New System.Drawing.Size(937, 79)
        Me.pnlSQLConnectionString.TabIndex = 14
        Me.pnlSQLConnectionString.Visible = False
        '
        'UsrPanelURLGallanex11
        '
        Me.UsrPanelURLGallanex11.BackColor = System.Drawing.Color.White
        Me.UsrPanelURLGallanex11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelURLGallanex11.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelURLGallanex11.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelURLGallanex11.Controls.Add(Me.txtSQLString)
        Me.UsrPanelURLGallanex11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelURLGallanex11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelURLGallanex11.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelURLGallanex11.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelURLGallanex11.Name = "UsrPanelURLGallanex11"
        Me.UsrPanelURLGallanex11.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelURLGallanex11.PanelHelpURL = "http://www.helpsite.example/help.aspx"
        Me.UsrPanelURLGallanex11.PanelHotTrack = False
        Me.UsrPanelURLGallanex11.PanelShowHelp = False
        Me.UsrPanelURLGallanex11.PanelShowVideo = False
        Me.UsrPanelURLGallanex11.PanelTitle = "ACT! SQL Connection String"
        Me.UsrPanelURLGallanex11.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelURLGallanex11.Size = New System.Drawing.Size(937, 79)
        Me.UsrPanelURLGallanex11.TabIndex = 161
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(467, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Please run the ""Rebuild OLEDB v2.0 Reports Objects"" at the minimum."
        '
        'uiBtnRunACTDiag
        '
        Me.uiBtnRunACTDiag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRunACTDiag.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnRunACTDiag.Location = New System.Drawing.Point(749, 38)
        Me.uiBtnRunACTDiag.Name = "uiBtnRunACTDiag"
        Me.uiBtnRunACTDiag.Size = New System.Drawing.Size(175, 40)
        Me.uiBtnRunACTDiag.TabIndex = 13
        Me.uiBtnRunACTDiag.Text = "Run ACTDiag.exe Now"
        Me.uiBtnRunACTDiag.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(617, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "If the errors continue please contact ACT! technical support and report the error" & _
            "(s) above."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(531, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Run the 'ACTDiag.exe' tool supplied by Sage and repair your database schema."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(13, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(416, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ACT! OLEDB v2.0 report Objects provider encountered errors."
        '
        'tmrAutoStart
        '
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label5)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.uiBtnRunACTDiag)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 281)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://www.helpsite.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Error"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(937, 136)
        Me.UsrPanelUrlGallanex1.TabIndex = 166
        '
        'frmSQLOLEDBDiag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 555)
        Me.Controls.Add(Me.GridEXViews)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.pnlSQLConnectionString)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLOLEDBDiag"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT! OLEDB reader diagnostics"
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.pnlSQLConnectionString.ResumeLayout(False)
        Me.UsrPanelURLGallanex11.ResumeLayout(False)
        Me.UsrPanelURLGallanex11.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEXViews As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtSQLString As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnRun As System.Windows.Forms.Button
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents uiBtnDataLink As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlSQLConnectionString As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiBtnRunACTDiag As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uiBtnShowSQLStatment As System.Windows.Forms.Button
    Friend WithEvents tmrAutoStart As System.Windows.Forms.Timer
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelURLGallanex11 As Gallanex.Common.Classes.usrPanelUrlGallanex
End Class
