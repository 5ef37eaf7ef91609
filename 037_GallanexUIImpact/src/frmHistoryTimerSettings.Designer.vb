<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistoryTimerSettings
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
    Friend WithEvents Label11 As System.Windows.Forms.Label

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
        Me.SuspendLayout()
        '
        'UiChkStartTimerAuto
        '
        Me.UiChkStartTimerAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkStartTimerAuto.Location = New System.Drawing.Point(26, -115)
        Me.UiChkStartTimerAuto.Name = "UiChkStartTimerAuto"
        Me.UiChkStartTimerAuto.Size = New System.Drawing.Size(272, 23)
        Me.UiChkStartTimerAuto.TabIndex = 43
        Me.UiChkStartTimerAuto.Text = "Automatically start timer when window is opened"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Round time up to:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(193, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 16)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "minute increments"
        '
        'numRoundTime
        '
        Me.numRoundTime.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.General
        Me.numRoundTime.Location = New System.Drawing.Point(121, 30)
        Me.numRoundTime.Name = "numRoundTime"
        Me.numRoundTime.Size = New System.Drawing.Size(56, 20)
        Me.numRoundTime.TabIndex = 55
        Me.numRoundTime.Text = "0"
        Me.numRoundTime.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numRoundTime.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(257, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 16)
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
        Me.lblBkgColor1.Location = New System.Drawing.Point(259, 111)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(48, 14)
        Me.lblBkgColor1.TabIndex = 49
        Me.lblBkgColor1.Text = "///"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "When this threshold is met"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Change background color to"
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor1.Location = New System.Drawing.Point(193, 108)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(120, 20)
        Me.btnBkgColor1.TabIndex = 49
        Me.btnBkgColor1.Text = " Select Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres1
        '
        Me.numThres1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.General
        Me.numThres1.Location = New System.Drawing.Point(193, 86)
        Me.numThres1.Name = "numThres1"
        Me.numThres1.Size = New System.Drawing.Size(56, 20)
        Me.numThres1.TabIndex = 53
        Me.numThres1.Text = "0"
        Me.numThres1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numThres1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cldStyle
        '
        Me.cldStyle.AnyColor = True
        '
        'UibtnOK
        '
        Me.UibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnOK.Location = New System.Drawing.Point(121, 308)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(100, 30)
        Me.UibtnOK.TabIndex = 49
        Me.UibtnOK.Text = "&OK"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(257, 161)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 16)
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
        Me.lblBkgColor2.Location = New System.Drawing.Point(259, 186)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(48, 14)
        Me.lblBkgColor2.TabIndex = 49
        Me.lblBkgColor2.Text = "///"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 161)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "When this threshold is met"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 185)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 16)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Change background color to"
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor2.Location = New System.Drawing.Point(193, 183)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(120, 20)
        Me.btnBkgColor2.TabIndex = 49
        Me.btnBkgColor2.Text = " Select Color"
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres2
        '
        Me.numThres2.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.General
        Me.numThres2.Location = New System.Drawing.Point(193, 160)
        Me.numThres2.Name = "numThres2"
        Me.numThres2.Size = New System.Drawing.Size(56, 20)
        Me.numThres2.TabIndex = 55
        Me.numThres2.Text = "0"
        Me.numThres2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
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
        Me.lblBkgColor3.Location = New System.Drawing.Point(259, 255)
        Me.lblBkgColor3.Name = "lblBkgColor3"
        Me.lblBkgColor3.Size = New System.Drawing.Size(48, 14)
        Me.lblBkgColor3.TabIndex = 49
        Me.lblBkgColor3.Text = "///"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 230)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 16)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "When this threshold is met"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 254)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 16)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Change background color to"
        '
        'btnBkgColor3
        '
        Me.btnBkgColor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor3.Location = New System.Drawing.Point(193, 252)
        Me.btnBkgColor3.Name = "btnBkgColor3"
        Me.btnBkgColor3.Size = New System.Drawing.Size(120, 20)
        Me.btnBkgColor3.TabIndex = 49
        Me.btnBkgColor3.Text = " Select Color"
        Me.btnBkgColor3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres3
        '
        Me.numThres3.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.General
        Me.numThres3.Location = New System.Drawing.Point(193, 229)
        Me.numThres3.Name = "numThres3"
        Me.numThres3.Size = New System.Drawing.Size(56, 20)
        Me.numThres3.TabIndex = 56
        Me.numThres3.Text = "0"
        Me.numThres3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numThres3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(257, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 16)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "minutes"
        '
        'frmHistoryTimerSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(343, 350)
        Me.Controls.Add(Me.UiChkStartTimerAuto)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.numRoundTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblBkgColor3)
        Me.Controls.Add(Me.lblBkgColor1)
        Me.Controls.Add(Me.numThres2)
        Me.Controls.Add(Me.numThres1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnBkgColor1)
        Me.Controls.Add(Me.lblBkgColor2)
        Me.Controls.Add(Me.btnBkgColor3)
        Me.Controls.Add(Me.btnBkgColor2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.numThres3)
        Me.Controls.Add(Me.UibtnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHistoryTimerSettings"
        Me.ShowInTaskbar = False
        Me.Text = "History Timer Settings"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
