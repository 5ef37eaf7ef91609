<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrAboutResources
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutResources))
        Me.UiChkFloat = New Janus.Windows.EditControls.UICheckBox()
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab()
        Me.TabGeneral = New Janus.Windows.UI.Tab.UITabPage()
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.lblTimerInterval = New System.Windows.Forms.Label()
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox()
        Me.uitbarTimerInterval = New Janus.Windows.EditControls.UITrackBar()
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.txtNetWorkPaths = New System.Windows.Forms.TextBox()
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiChkFloat
        '
        Me.UiChkFloat.AutoSize = True
        Me.UiChkFloat.BackColor = System.Drawing.Color.Transparent
        Me.UiChkFloat.Location = New System.Drawing.Point(27, 55)
        Me.UiChkFloat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UiChkFloat.Name = "UiChkFloat"
        Me.UiChkFloat.Size = New System.Drawing.Size(258, 21)
        Me.UiChkFloat.TabIndex = 118
        Me.UiChkFloat.Text = "Open this view on a second monitor"
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListNav.Images.SetKeyName(0, "About.bmp")
        Me.ImageListNav.Images.SetKeyName(1, "ColorPaintBrush.bmp")
        Me.ImageListNav.Images.SetKeyName(2, "Layouts.bmp")
        Me.ImageListNav.Images.SetKeyName(3, "General.bmp")
        Me.ImageListNav.Images.SetKeyName(4, "Projects.jpg")
        Me.ImageListNav.Images.SetKeyName(5, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(6, "Help16.bmp")
        Me.ImageListNav.Images.SetKeyName(7, "TimeLine.bmp")
        Me.ImageListNav.Images.SetKeyName(8, "scheduling.bmp")
        Me.ImageListNav.Images.SetKeyName(9, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageListNav.Images.SetKeyName(10, "Columns.bmp")
        '
        'UiTab1
        '
        Me.UiTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTab1.ImageList = Me.ImageListNav
        Me.UiTab1.ItemSize = New System.Drawing.Size(110, 30)
        Me.UiTab1.Location = New System.Drawing.Point(0, 0)
        Me.UiTab1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiTab1.Office2007CustomColor = System.Drawing.Color.White
        Me.UiTab1.PageBorder = Janus.Windows.UI.Tab.PageBorder.None
        Me.UiTab1.Size = New System.Drawing.Size(1067, 615)
        Me.UiTab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTab1.TabIndex = 178
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.TabGeneral})
        Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
        Me.UiTab1.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.Horizontal
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Optimistic
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.TabGeneral.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.TabGeneral.ImageKey = "General.bmp"
        Me.TabGeneral.Key = "TabAbout"
        Me.TabGeneral.Location = New System.Drawing.Point(112, 0)
        Me.TabGeneral.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Size = New System.Drawing.Size(955, 615)
        Me.TabGeneral.TabStop = True
        Me.TabGeneral.Text = "General"
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblTimerInterval)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkAutoRefresh)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.uitbarTimerInterval)
        Me.UsrPanelUrlGallanex3.Enabled = False
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(0, 229)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Auto refresh"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(599, 123)
        Me.UsrPanelUrlGallanex3.TabIndex = 179
        Me.UsrPanelUrlGallanex3.Visible = False
        '
        'lblTimerInterval
        '
        Me.lblTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblTimerInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimerInterval.ForeColor = System.Drawing.Color.Gray
        Me.lblTimerInterval.Location = New System.Drawing.Point(333, 49)
        Me.lblTimerInterval.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTimerInterval.Name = "lblTimerInterval"
        Me.lblTimerInterval.Size = New System.Drawing.Size(125, 14)
        Me.lblTimerInterval.TabIndex = 48
        Me.lblTimerInterval.Text = "15 Minutes"
        Me.lblTimerInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoRefresh.Location = New System.Drawing.Point(27, 55)
        Me.chkAutoRefresh.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Size = New System.Drawing.Size(303, 25)
        Me.chkAutoRefresh.TabIndex = 46
        Me.chkAutoRefresh.Text = "Automatically Refresh Every "
        Me.chkAutoRefresh.UseVisualStyleBackColor = False
        '
        'uitbarTimerInterval
        '
        Me.uitbarTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.uitbarTimerInterval.Location = New System.Drawing.Point(333, 62)
        Me.uitbarTimerInterval.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.uitbarTimerInterval.Maximum = 30
        Me.uitbarTimerInterval.Name = "uitbarTimerInterval"
        Me.uitbarTimerInterval.Size = New System.Drawing.Size(200, 31)
        Me.uitbarTimerInterval.TabIndex = 47
        Me.uitbarTimerInterval.ThumbColor = System.Drawing.SystemColors.Control
        Me.uitbarTimerInterval.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarTimerInterval.Value = 15
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.txtNetWorkPaths)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 107)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Preference location"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(599, 123)
        Me.UsrPanelUrlGallanex4.TabIndex = 178
        Me.UsrPanelUrlGallanex4.Visible = False
        '
        'txtNetWorkPaths
        '
        Me.txtNetWorkPaths.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNetWorkPaths.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNetWorkPaths.Location = New System.Drawing.Point(27, 49)
        Me.txtNetWorkPaths.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNetWorkPaths.Multiline = True
        Me.txtNetWorkPaths.Name = "txtNetWorkPaths"
        Me.txtNetWorkPaths.ReadOnly = True
        Me.txtNetWorkPaths.Size = New System.Drawing.Size(547, 48)
        Me.txtNetWorkPaths.TabIndex = 32
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.UiChkFloat)
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Internet Resources"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(599, 108)
        Me.UsrPanelUrlGallanex5.TabIndex = 177
        '
        'usrAboutResources
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.UiTab1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "usrAboutResources"
        Me.Size = New System.Drawing.Size(1067, 615)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiChkFloat As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents TabGeneral As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents lblTimerInterval As System.Windows.Forms.Label
    Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents uitbarTimerInterval As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents txtNetWorkPaths As System.Windows.Forms.TextBox
End Class
