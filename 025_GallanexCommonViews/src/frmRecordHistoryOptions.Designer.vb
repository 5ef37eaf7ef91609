<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordHistoryOptions
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents UiChkStartTimerAuto As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor1 As System.Windows.Forms.Button
    Friend WithEvents lblBkgColor1 As System.Windows.Forms.Label
    Friend WithEvents cldStyle As System.Windows.Forms.ColorDialog
    Friend WithEvents UibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor2 As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor3 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor2 As System.Windows.Forms.Button
    Friend WithEvents btnBkgColor3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numThres1 As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents numThres2 As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numThres3 As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numRoundTime As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiChkStartTimerAuto = New DevExpress.XtraEditors.CheckEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.numRoundTime = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblBkgColor1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnBkgColor1 = New System.Windows.Forms.Button
        Me.numThres1 = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.cldStyle = New System.Windows.Forms.ColorDialog
        Me.UibtnOK = New Janus.Windows.EditControls.UIButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblBkgColor2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnBkgColor2 = New System.Windows.Forms.Button
        Me.numThres2 = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.lblBkgColor3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnBkgColor3 = New System.Windows.Forms.Button
        Me.numThres3 = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.UiChkStartTimerAuto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiChkStartTimerAuto
        '
        Me.UiChkStartTimerAuto.Location = New System.Drawing.Point(20, 42)
        Me.UiChkStartTimerAuto.Name = "UiChkStartTimerAuto"
        Me.UiChkStartTimerAuto.Properties.Caption = "Automatically start timer when window is opened"
        Me.UiChkStartTimerAuto.Size = New System.Drawing.Size(353, 19)
        Me.UiChkStartTimerAuto.TabIndex = 43
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 17)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Round time up to:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(185, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 17)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "minute increments"
        '
        'numRoundTime
        '
        Me.numRoundTime.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numRoundTime.Location = New System.Drawing.Point(119, 47)
        Me.numRoundTime.Name = "numRoundTime"
        Me.numRoundTime.Size = New System.Drawing.Size(56, 21)
        Me.numRoundTime.TabIndex = 55
        Me.numRoundTime.Text = "0"
        Me.numRoundTime.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numRoundTime.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(252, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 18)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "minutes"
        '
        'lblBkgColor1
        '
        Me.lblBkgColor1.BackColor = System.Drawing.Color.White
        Me.lblBkgColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor1.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor1.Location = New System.Drawing.Point(254, 59)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(48, 15)
        Me.lblBkgColor1.TabIndex = 49
        Me.lblBkgColor1.Text = "///"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 18)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "When this threshold is met"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 17)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Change background color to"
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor1.Location = New System.Drawing.Point(188, 56)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(120, 22)
        Me.btnBkgColor1.TabIndex = 49
        Me.btnBkgColor1.Text = " Select Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres1
        '
        Me.numThres1.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numThres1.Location = New System.Drawing.Point(188, 32)
        Me.numThres1.Name = "numThres1"
        Me.numThres1.Size = New System.Drawing.Size(56, 21)
        Me.numThres1.TabIndex = 53
        Me.numThres1.Text = "0"
        Me.numThres1.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numThres1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cldStyle
        '
        Me.cldStyle.AnyColor = True
        '
        'UibtnOK
        '
        Me.UibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnOK.Location = New System.Drawing.Point(373, 17)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(100, 33)
        Me.UibtnOK.TabIndex = 49
        Me.UibtnOK.Text = "&OK"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(252, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 17)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "minutes"
        '
        'lblBkgColor2
        '
        Me.lblBkgColor2.BackColor = System.Drawing.Color.White
        Me.lblBkgColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor2.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor2.Location = New System.Drawing.Point(254, 62)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(48, 16)
        Me.lblBkgColor2.TabIndex = 49
        Me.lblBkgColor2.Text = "///"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(20, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 18)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "When this threshold is met"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(20, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 18)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Change background color to"
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor2.Location = New System.Drawing.Point(188, 59)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(120, 22)
        Me.btnBkgColor2.TabIndex = 49
        Me.btnBkgColor2.Text = " Select Color"
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres2
        '
        Me.numThres2.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numThres2.Location = New System.Drawing.Point(188, 34)
        Me.numThres2.Name = "numThres2"
        Me.numThres2.Size = New System.Drawing.Size(56, 21)
        Me.numThres2.TabIndex = 55
        Me.numThres2.Text = "0"
        Me.numThres2.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numThres2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblBkgColor3
        '
        Me.lblBkgColor3.BackColor = System.Drawing.Color.White
        Me.lblBkgColor3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor3.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor3.Location = New System.Drawing.Point(254, 64)
        Me.lblBkgColor3.Name = "lblBkgColor3"
        Me.lblBkgColor3.Size = New System.Drawing.Size(48, 15)
        Me.lblBkgColor3.TabIndex = 49
        Me.lblBkgColor3.Text = "///"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(20, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 17)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "When this threshold is met"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(20, 65)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 17)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Change background color to"
        '
        'btnBkgColor3
        '
        Me.btnBkgColor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBkgColor3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor3.Location = New System.Drawing.Point(188, 60)
        Me.btnBkgColor3.Name = "btnBkgColor3"
        Me.btnBkgColor3.Size = New System.Drawing.Size(120, 22)
        Me.btnBkgColor3.TabIndex = 49
        Me.btnBkgColor3.Text = " Select Color"
        Me.btnBkgColor3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres3
        '
        Me.numThres3.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numThres3.Location = New System.Drawing.Point(188, 36)
        Me.numThres3.Name = "numThres3"
        Me.numThres3.Size = New System.Drawing.Size(56, 21)
        Me.numThres3.TabIndex = 56
        Me.numThres3.Text = "0"
        Me.numThres3.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numThres3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(252, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 17)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "minutes"
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.Controls.Add(Me.UiChkStartTimerAuto)
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(18, 20)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelHotTrack = False
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Timer Start Option"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(453, 92)
        Me.usrPnlMasterSwitches.TabIndex = 179
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label11)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.numRoundTime)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(18, 111)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Rounding Options"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(453, 91)
        Me.UsrPanelUrlGallanex1.TabIndex = 180
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.numThres2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblBkgColor2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label6)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.btnBkgColor2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label5)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(18, 292)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "2nd Threshold Alert"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(453, 91)
        Me.UsrPanelUrlGallanex2.TabIndex = 181
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblBkgColor1)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnBkgColor1)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.numThres1)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(18, 201)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelHotTrack = False
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "1st Threshold Alert"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(453, 92)
        Me.UsrPanelUrlGallanex3.TabIndex = 181
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.lblBkgColor3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.btnBkgColor3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label8)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.numThres3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label10)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(18, 382)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelHotTrack = False
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "3rd Threshold Alert"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(453, 92)
        Me.UsrPanelUrlGallanex4.TabIndex = 182
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UibtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 485)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 62)
        Me.Panel1.TabIndex = 183
        '
        'frmRecordHistoryOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(485, 547)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecordHistoryOptions"
        Me.ShowInTaskbar = False
        Me.Text = "Record History Options"
        Me.TopMost = True
        CType(Me.UiChkStartTimerAuto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.PerformLayout()
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
