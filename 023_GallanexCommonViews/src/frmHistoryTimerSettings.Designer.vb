<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistoryTimerSettings
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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

    Friend WithEvents cboDurationValue As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UiChkTimerRoundUp As DevExpress.XtraEditors.CheckEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents UiChkStartTimerAuto As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor1 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lblBkgColor1 As System.Windows.Forms.Label
    Friend WithEvents cldStyle As System.Windows.Forms.ColorDialog
    Friend WithEvents UibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor2 As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor3 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor2 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnBkgColor3 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents numThres1 As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numThres2 As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numThres3 As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numRoundTime As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label11 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.UiChkStartTimerAuto = New DevExpress.XtraEditors.CheckEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.numRoundTime = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.lblBkgColor1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBkgColor1 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.numThres1 = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.cldStyle = New System.Windows.Forms.ColorDialog()
        Me.UibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.lblBkgColor2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBkgColor2 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.numThres2 = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.lblBkgColor3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnBkgColor3 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.numThres3 = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.cboDurationValue = New Janus.Windows.EditControls.UIComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UiChkTimerRoundUp = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.UiChkStartTimerAuto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkTimerRoundUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.UibtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 242)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(369, 59)
        '
        'UiChkStartTimerAuto
        '
        Me.UiChkStartTimerAuto.Location = New System.Drawing.Point(25, 21)
        Me.UiChkStartTimerAuto.Name = "UiChkStartTimerAuto"
        Me.UiChkStartTimerAuto.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiChkStartTimerAuto.Properties.Appearance.Options.UseFont = True
        Me.UiChkStartTimerAuto.Properties.Caption = "Automatically start timer when window is opened"
        Me.UiChkStartTimerAuto.Size = New System.Drawing.Size(316, 20)
        Me.UiChkStartTimerAuto.TabIndex = 43
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(208, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(118, 20)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "minute increments"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numRoundTime
        '
        Me.numRoundTime.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.numRoundTime.Location = New System.Drawing.Point(162, 56)
        Me.numRoundTime.Name = "numRoundTime"
        Me.numRoundTime.Size = New System.Drawing.Size(44, 23)
        Me.numRoundTime.TabIndex = 55
        Me.numRoundTime.Text = "0"
        Me.numRoundTime.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numRoundTime.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblBkgColor1
        '
        Me.lblBkgColor1.BackColor = System.Drawing.Color.White
        Me.lblBkgColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor1.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor1.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblBkgColor1.Location = New System.Drawing.Point(271, 138)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(48, 16)
        Me.lblBkgColor1.TabIndex = 49
        Me.lblBkgColor1.Text = "///"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 17)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "When minutes exceed"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor1.Location = New System.Drawing.Point(230, 133)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(96, 25)
        Me.btnBkgColor1.TabIndex = 49
        Me.btnBkgColor1.Text = "Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres1
        '
        Me.numThres1.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.numThres1.Location = New System.Drawing.Point(162, 135)
        Me.numThres1.Name = "numThres1"
        Me.numThres1.Size = New System.Drawing.Size(56, 23)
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
        Me.UibtnOK.Location = New System.Drawing.Point(115, 11)
        Me.UibtnOK.Name = "UibtnOK"
        Me.UibtnOK.Size = New System.Drawing.Size(130, 36)
        Me.UibtnOK.TabIndex = 49
        Me.UibtnOK.Text = "&OK"
        '
        'lblBkgColor2
        '
        Me.lblBkgColor2.BackColor = System.Drawing.Color.White
        Me.lblBkgColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor2.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor2.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblBkgColor2.Location = New System.Drawing.Point(271, 173)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(48, 16)
        Me.lblBkgColor2.TabIndex = 49
        Me.lblBkgColor2.Text = "///"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 18)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "When minutes exceed"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor2.Location = New System.Drawing.Point(230, 168)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(96, 25)
        Me.btnBkgColor2.TabIndex = 49
        Me.btnBkgColor2.Text = "Color"
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres2
        '
        Me.numThres2.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.numThres2.Location = New System.Drawing.Point(162, 169)
        Me.numThres2.Name = "numThres2"
        Me.numThres2.Size = New System.Drawing.Size(56, 23)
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
        Me.lblBkgColor3.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblBkgColor3.Location = New System.Drawing.Point(271, 209)
        Me.lblBkgColor3.Name = "lblBkgColor3"
        Me.lblBkgColor3.Size = New System.Drawing.Size(48, 16)
        Me.lblBkgColor3.TabIndex = 49
        Me.lblBkgColor3.Text = "z"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 17)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "When minutes exceed"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBkgColor3
        '
        Me.btnBkgColor3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor3.Location = New System.Drawing.Point(230, 204)
        Me.btnBkgColor3.Name = "btnBkgColor3"
        Me.btnBkgColor3.Size = New System.Drawing.Size(96, 25)
        Me.btnBkgColor3.TabIndex = 49
        Me.btnBkgColor3.Text = "Color"
        Me.btnBkgColor3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numThres3
        '
        Me.numThres3.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.numThres3.Location = New System.Drawing.Point(162, 205)
        Me.numThres3.Name = "numThres3"
        Me.numThres3.Size = New System.Drawing.Size(56, 23)
        Me.numThres3.TabIndex = 56
        Me.numThres3.Text = "0"
        Me.numThres3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numThres3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboDurationValue
        '
        Me.cboDurationValue.DropListFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDurationValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "5 Minutes"
        UiComboBoxItem1.Value = "5 Minutes"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "10 Minutes"
        UiComboBoxItem2.Value = "10 Minutes"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "15 Minutes"
        UiComboBoxItem3.Value = "15 Minutes"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "30 Minutes"
        UiComboBoxItem4.Value = "30 Minutes"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "45 Minutes"
        UiComboBoxItem5.Value = "45 Minutes"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "1 Hour"
        UiComboBoxItem6.Value = "1 Hour"
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "2 Hours"
        UiComboBoxItem7.Value = "2 Hours"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "3 Hours"
        UiComboBoxItem8.Value = "3 Hours"
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "4 Hours"
        UiComboBoxItem9.Value = "4 Hours"
        Me.cboDurationValue.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6, UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem9})
        Me.cboDurationValue.Location = New System.Drawing.Point(162, 95)
        Me.cboDurationValue.Name = "cboDurationValue"
        Me.cboDurationValue.Size = New System.Drawing.Size(164, 23)
        Me.cboDurationValue.TabIndex = 249
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(25, 97)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(136, 17)
        Me.Label12.TabIndex = 250
        Me.Label12.Text = "Default duration time"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiChkTimerRoundUp
        '
        Me.UiChkTimerRoundUp.Location = New System.Drawing.Point(25, 57)
        Me.UiChkTimerRoundUp.Name = "UiChkTimerRoundUp"
        Me.UiChkTimerRoundUp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiChkTimerRoundUp.Properties.Appearance.Options.UseFont = True
        Me.UiChkTimerRoundUp.Properties.Caption = "Round time up"
        Me.UiChkTimerRoundUp.Size = New System.Drawing.Size(131, 20)
        Me.UiChkTimerRoundUp.TabIndex = 251
        '
        'frmHistoryTimerSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.ClientSize = New System.Drawing.Size(369, 301)
        Me.Controls.Add(Me.UiChkTimerRoundUp)
        Me.Controls.Add(Me.cboDurationValue)
        Me.Controls.Add(Me.UiChkStartTimerAuto)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.numRoundTime)
        Me.Controls.Add(Me.lblBkgColor3)
        Me.Controls.Add(Me.lblBkgColor1)
        Me.Controls.Add(Me.numThres2)
        Me.Controls.Add(Me.numThres1)
        Me.Controls.Add(Me.btnBkgColor1)
        Me.Controls.Add(Me.lblBkgColor2)
        Me.Controls.Add(Me.btnBkgColor3)
        Me.Controls.Add(Me.btnBkgColor2)
        Me.Controls.Add(Me.numThres3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmHistoryTimerSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "History Timer Settings"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.numThres3, 0)
        Me.Controls.SetChildIndex(Me.btnBkgColor2, 0)
        Me.Controls.SetChildIndex(Me.btnBkgColor3, 0)
        Me.Controls.SetChildIndex(Me.lblBkgColor2, 0)
        Me.Controls.SetChildIndex(Me.btnBkgColor1, 0)
        Me.Controls.SetChildIndex(Me.numThres1, 0)
        Me.Controls.SetChildIndex(Me.numThres2, 0)
        Me.Controls.SetChildIndex(Me.lblBkgColor1, 0)
        Me.Controls.SetChildIndex(Me.lblBkgColor3, 0)
        Me.Controls.SetChildIndex(Me.numRoundTime, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.UiChkStartTimerAuto, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.cboDurationValue, 0)
        Me.Controls.SetChildIndex(Me.UiChkTimerRoundUp, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.UiChkStartTimerAuto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkTimerRoundUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
