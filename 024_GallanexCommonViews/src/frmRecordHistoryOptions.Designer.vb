<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordHistoryOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UiChkStartTimerAuto As Janus.Windows.EditControls.UICheckBox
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
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiChkStartTimerAuto = New Janus.Windows.EditControls.UICheckBox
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
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiChkStartTimerAuto
        '
        Me.UiChkStartTimerAuto.Location = New System.Drawing.Point(20, 39)
        Me.UiChkStartTimerAuto.Name = "UiChkStartTimerAuto"
        Me.UiChkStartTimerAuto.Size = New System.Drawing.Size(353, 23)
        Me.UiChkStartTimerAuto.TabIndex = 43
        Me.UiChkStartTimerAuto.Text = "Automatically start timer when window is opened"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Round time up to:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(185, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 16)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "minute increments"
        '
        'numRoundTime
        '
        Me.numRoundTime.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numRoundTime.Location = New System.Drawing.Point(119, 44)
        Me.numRoundTime.Name = "numRoundTime"
        Me.numRoundTime.Size = New System.Drawing.Size(56, 21)
        Me.numRoundTime.TabIndex = 55
        Me.numRoundTime.Text = "0"
        Me.numRoundTime.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numRoundTime.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(252, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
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
        Me.lblBkgColor1.Location = New System.Drawing.Point(254, 55)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(48, 14)
        Me.lblBkgColor1.TabIndex = 49
        Me.lblBkgColor1.Text = "///"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "When this threshold is met"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Change background color to"
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor1.Location = New System.Drawing.Point(188, 52)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(120, 20)
        Me.btnBkgColor1.TabIndex = 49
        Me.btnBkgColor1.Text = " Select Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres1
        '
        Me.numThres1.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numThres1.Location = New System.Drawing.Point(188, 30)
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
        Me.UibtnOK.Location = New System.Drawing.Point(391, 16)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(100, 30)
        Me.UibtnOK.TabIndex = 49
        Me.UibtnOK.Text = "&OK"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(252, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 16)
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
        Me.lblBkgColor2.Location = New System.Drawing.Point(254, 58)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(48, 14)
        Me.lblBkgColor2.TabIndex = 49
        Me.lblBkgColor2.Text = "///"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(20, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "When this threshold is met"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(20, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 16)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Change background color to"
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor2.Location = New System.Drawing.Point(188, 55)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(120, 20)
        Me.btnBkgColor2.TabIndex = 49
        Me.btnBkgColor2.Text = " Select Color"
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres2
        '
        Me.numThres2.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numThres2.Location = New System.Drawing.Point(188, 32)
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
        Me.lblBkgColor3.Location = New System.Drawing.Point(254, 59)
        Me.lblBkgColor3.Name = "lblBkgColor3"
        Me.lblBkgColor3.Size = New System.Drawing.Size(48, 14)
        Me.lblBkgColor3.TabIndex = 49
        Me.lblBkgColor3.Text = "///"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(20, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 16)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "When this threshold is met"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(20, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 16)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Change background color to"
        '
        'btnBkgColor3
        '
        Me.btnBkgColor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBkgColor3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor3.Location = New System.Drawing.Point(188, 56)
        Me.btnBkgColor3.Name = "btnBkgColor3"
        Me.btnBkgColor3.Size = New System.Drawing.Size(120, 20)
        Me.btnBkgColor3.TabIndex = 49
        Me.btnBkgColor3.Text = " Select Color"
        Me.btnBkgColor3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres3
        '
        Me.numThres3.FormatMask = CType(0, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.numThres3.Location = New System.Drawing.Point(188, 33)
        Me.numThres3.Name = "numThres3"
        Me.numThres3.Size = New System.Drawing.Size(56, 21)
        Me.numThres3.TabIndex = 56
        Me.numThres3.Text = "0"
        Me.numThres3.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.numThres3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(252, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 16)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "minutes"
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.UiChkStartTimerAuto)
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(27, 43)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Timer Start Option"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(453, 85)
        Me.usrPnlMasterSwitches.TabIndex = 179
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label11)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.numRoundTime)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(27, 127)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Rounding Options"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(453, 85)
        Me.UsrPanelUrlGallanex1.TabIndex = 180
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.numThres2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblBkgColor2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label6)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.btnBkgColor2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label5)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(27, 295)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "2nd Threshold Alert"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(453, 85)
        Me.UsrPanelUrlGallanex2.TabIndex = 181
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblBkgColor1)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnBkgColor1)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label3)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.numThres1)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(27, 211)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "1st Threshold Alert"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(453, 85)
        Me.UsrPanelUrlGallanex3.TabIndex = 181
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.lblBkgColor3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.btnBkgColor3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label8)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.numThres3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label10)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(27, 379)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "3rd Threshold Alert"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(453, 85)
        Me.UsrPanelUrlGallanex4.TabIndex = 182
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.usrPnlMasterSwitches)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.UsrPanelUrlGallanex5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Record History Options"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(503, 547)
        Me.UsrPanelUrlGallanex5.TabIndex = 180
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UibtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 489)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(503, 58)
        Me.Panel1.TabIndex = 183
        '
        'frmRecordHistorySettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(503, 547)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecordHistorySettings"
        Me.ShowInTaskbar = False
        Me.Text = "Record History Options"
        Me.TopMost = True
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.PerformLayout()
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
