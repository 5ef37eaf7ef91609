<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntityDefineInterfaceOptions
    Inherits CustomControls.FormGallanex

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
        Me.uibtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uibtnSave = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.uichkMenu = New DevExpress.XtraEditors.CheckEdit()
        Me.uichkTab = New DevExpress.XtraEditors.CheckEdit()
        Me.uichkView = New DevExpress.XtraEditors.CheckEdit()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.chklstParentEntity = New System.Windows.Forms.CheckedListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gpCalendar = New System.Windows.Forms.GroupBox()
        Me.cboStartDate = New System.Windows.Forms.ComboBox()
        Me.cboLabel = New System.Windows.Forms.ComboBox()
        Me.cboEndDate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.uichkCalendarSwitch = New DevExpress.XtraEditors.CheckEdit()
        Me.txtDisplayName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCanNot = New System.Windows.Forms.Label()
        Me.LabelGallanex6 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.uichkMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uichkTab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uichkView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.gpCalendar.SuspendLayout()
        CType(Me.uichkCalendarSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uibtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uibtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 448)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(686, 65)
        '
        'uibtnCancel
        '
        Me.uibtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnCancel.Location = New System.Drawing.Point(544, 17)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uibtnCancel.TabIndex = 2
        Me.uibtnCancel.Text = "Cancel"
        Me.uibtnCancel.UseVisualStyleBackColor = True
        '
        'uibtnSave
        '
        Me.uibtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnSave.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.uibtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnSave.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnSave.Location = New System.Drawing.Point(408, 17)
        Me.uibtnSave.Name = "uibtnSave"
        Me.uibtnSave.Size = New System.Drawing.Size(130, 36)
        Me.uibtnSave.TabIndex = 1
        Me.uibtnSave.Text = "&Save"
        Me.uibtnSave.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'uichkMenu
        '
        Me.uichkMenu.Location = New System.Drawing.Point(17, 407)
        Me.uichkMenu.Name = "uichkMenu"
        Me.uichkMenu.Properties.Caption = "Add menu under  [see cboParentEntity.text]"
        Me.uichkMenu.Size = New System.Drawing.Size(273, 19)
        Me.uichkMenu.TabIndex = 5
        '
        'uichkTab
        '
        Me.uichkTab.Location = New System.Drawing.Point(162, 382)
        Me.uichkTab.Name = "uichkTab"
        Me.uichkTab.Properties.Caption = "Add tab to [see cboParentEntity.text]"
        Me.uichkTab.Size = New System.Drawing.Size(233, 19)
        Me.uichkTab.TabIndex = 4
        '
        'uichkView
        '
        Me.uichkView.Location = New System.Drawing.Point(17, 382)
        Me.uichkView.Name = "uichkView"
        Me.uichkView.Properties.Caption = "Add view to toolbar"
        Me.uichkView.Size = New System.Drawing.Size(132, 19)
        Me.uichkView.TabIndex = 3
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtDescription)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chklstParentEntity)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.gpCalendar)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtDisplayName)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblCanNot)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.LabelGallanex6)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(9, 9)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "https://www.help-portal.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Custom Table Interface Options"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(666, 357)
        Me.UsrPanelUrlGallanex2.TabIndex = 180
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 17)
        Me.Label4.TabIndex = 153
        Me.Label4.Text = "Description:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Location = New System.Drawing.Point(21, 263)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(292, 73)
        Me.txtDescription.TabIndex = 2
        '
        'chklstParentEntity
        '
        Me.chklstParentEntity.FormattingEnabled = True
        Me.chklstParentEntity.Location = New System.Drawing.Point(21, 127)
        Me.chklstParentEntity.Name = "chklstParentEntity"
        Me.chklstParentEntity.Size = New System.Drawing.Size(292, 84)
        Me.chklstParentEntity.TabIndex = 154
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(27, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(304, 19)
        Me.Label9.TabIndex = 155
        Me.Label9.Text = "Requires restart after changing the display name:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gpCalendar
        '
        Me.gpCalendar.Controls.Add(Me.cboStartDate)
        Me.gpCalendar.Controls.Add(Me.cboLabel)
        Me.gpCalendar.Controls.Add(Me.cboEndDate)
        Me.gpCalendar.Controls.Add(Me.Label2)
        Me.gpCalendar.Controls.Add(Me.Label3)
        Me.gpCalendar.Controls.Add(Me.Label1)
        Me.gpCalendar.Controls.Add(Me.Label5)
        Me.gpCalendar.Controls.Add(Me.Label6)
        Me.gpCalendar.Controls.Add(Me.uichkCalendarSwitch)
        Me.gpCalendar.Location = New System.Drawing.Point(352, 54)
        Me.gpCalendar.Name = "gpCalendar"
        Me.gpCalendar.Size = New System.Drawing.Size(292, 279)
        Me.gpCalendar.TabIndex = 151
        Me.gpCalendar.TabStop = False
        Me.gpCalendar.Text = "Calendar Options"
        '
        'cboStartDate
        '
        Me.cboStartDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartDate.FormattingEnabled = True
        Me.cboStartDate.Location = New System.Drawing.Point(93, 89)
        Me.cboStartDate.Name = "cboStartDate"
        Me.cboStartDate.Size = New System.Drawing.Size(176, 23)
        Me.cboStartDate.TabIndex = 1
        '
        'cboLabel
        '
        Me.cboLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabel.FormattingEnabled = True
        Me.cboLabel.Location = New System.Drawing.Point(93, 197)
        Me.cboLabel.Name = "cboLabel"
        Me.cboLabel.Size = New System.Drawing.Size(176, 23)
        Me.cboLabel.TabIndex = 3
        '
        'cboEndDate
        '
        Me.cboEndDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndDate.FormattingEnabled = True
        Me.cboEndDate.Location = New System.Drawing.Point(93, 123)
        Me.cboEndDate.Name = "cboEndDate"
        Me.cboEndDate.Size = New System.Drawing.Size(176, 23)
        Me.cboEndDate.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 15)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "End Time:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(48, 202)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Label:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 15)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Start Time:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(97, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(184, 39)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "If Start and End are the same records will be Timeless."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(97, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(171, 33)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "This field will be displayed on the calendar views."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uichkCalendarSwitch
        '
        Me.uichkCalendarSwitch.Location = New System.Drawing.Point(30, 40)
        Me.uichkCalendarSwitch.Name = "uichkCalendarSwitch"
        Me.uichkCalendarSwitch.Properties.Caption = "Display this custom table on the calendar *"
        Me.uichkCalendarSwitch.Size = New System.Drawing.Size(252, 19)
        Me.uichkCalendarSwitch.TabIndex = 0
        '
        'txtDisplayName
        '
        Me.txtDisplayName.BackColor = System.Drawing.Color.White
        Me.txtDisplayName.Location = New System.Drawing.Point(27, 54)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(286, 21)
        Me.txtDisplayName.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(24, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 17)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Display Name:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCanNot
        '
        Me.lblCanNot.ForeColor = System.Drawing.Color.Red
        Me.lblCanNot.Location = New System.Drawing.Point(24, 212)
        Me.lblCanNot.Name = "lblCanNot"
        Me.lblCanNot.Size = New System.Drawing.Size(210, 17)
        Me.lblCanNot.TabIndex = 21
        Me.lblCanNot.Text = "Can not be changed once saved."
        Me.lblCanNot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelGallanex6
        '
        Me.LabelGallanex6.Location = New System.Drawing.Point(24, 108)
        Me.LabelGallanex6.Name = "LabelGallanex6"
        Me.LabelGallanex6.Size = New System.Drawing.Size(84, 17)
        Me.LabelGallanex6.TabIndex = 23
        Me.LabelGallanex6.Text = "Attached to:"
        Me.LabelGallanex6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmEntityDefineInterfaceOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 513)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.uichkView)
        Me.Controls.Add(Me.uichkTab)
        Me.Controls.Add(Me.uichkMenu)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmEntityDefineInterfaceOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Tables"
        Me.Controls.SetChildIndex(Me.uichkMenu, 0)
        Me.Controls.SetChildIndex(Me.uichkTab, 0)
        Me.Controls.SetChildIndex(Me.uichkView, 0)
        Me.Controls.SetChildIndex(Me.UsrPanelUrlGallanex2, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.uichkMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uichkTab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uichkView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.gpCalendar.ResumeLayout(False)
        Me.gpCalendar.PerformLayout()
        CType(Me.uichkCalendarSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uichkCalendarSwitch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uibtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uibtnSave As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboStartDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboLabel As System.Windows.Forms.ComboBox
    Friend WithEvents cboEndDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents lblCanNot As System.Windows.Forms.Label
    Friend WithEvents uichkMenu As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelGallanex6 As System.Windows.Forms.Label
    Friend WithEvents uichkTab As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uichkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gpCalendar As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chklstParentEntity As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
End Class
