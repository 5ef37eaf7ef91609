<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateOpportunities
    Inherits System.Windows.Forms.Form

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
        Me.lblText = New System.Windows.Forms.Label()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.cboOppStatus = New System.Windows.Forms.ComboBox()
        Me.numProbability = New System.Windows.Forms.NumericUpDown()
        Me.cboProcess = New System.Windows.Forms.ComboBox()
        Me.cboStage = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkProcessStage = New System.Windows.Forms.CheckBox()
        Me.chkProbability = New System.Windows.Forms.CheckBox()
        Me.chkStatus = New System.Windows.Forms.CheckBox()
        Me.dtActualCloseDate = New System.Windows.Forms.DateTimePicker()
        Me.dtEstCloseDate = New System.Windows.Forms.DateTimePicker()
        Me.dtOpenDate = New System.Windows.Forms.DateTimePicker()
        Me.chkActualDate = New System.Windows.Forms.CheckBox()
        Me.chkOpenDate = New System.Windows.Forms.CheckBox()
        Me.chkEstCloseDate = New System.Windows.Forms.CheckBox()
        Me.chkRecordManager = New System.Windows.Forms.CheckBox()
        Me.cborecordmanager = New System.Windows.Forms.ComboBox()
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.pnkBottom = New System.Windows.Forms.Panel()
        CType(Me.numProbability, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.pnkBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(12, 19)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(200, 16)
        Me.lblText.TabIndex = 43
        Me.lblText.Text = "Label1"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(373, 7)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 40
        Me.uiBtnOK.Text = "Update Now"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(493, 7)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 39
        Me.uiBtnCancel.Text = "Cancel"
        '
        'cboOppStatus
        '
        Me.cboOppStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOppStatus.FormattingEnabled = True
        Me.cboOppStatus.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboOppStatus.Location = New System.Drawing.Point(107, 51)
        Me.cboOppStatus.Name = "cboOppStatus"
        Me.cboOppStatus.Size = New System.Drawing.Size(134, 23)
        Me.cboOppStatus.TabIndex = 47
        '
        'numProbability
        '
        Me.numProbability.Location = New System.Drawing.Point(107, 80)
        Me.numProbability.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numProbability.Name = "numProbability"
        Me.numProbability.Size = New System.Drawing.Size(58, 21)
        Me.numProbability.TabIndex = 50
        Me.numProbability.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboProcess
        '
        Me.cboProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProcess.FormattingEnabled = True
        Me.cboProcess.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboProcess.Location = New System.Drawing.Point(116, 49)
        Me.cboProcess.Name = "cboProcess"
        Me.cboProcess.Size = New System.Drawing.Size(134, 23)
        Me.cboProcess.TabIndex = 51
        '
        'cboStage
        '
        Me.cboStage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStage.FormattingEnabled = True
        Me.cboStage.Items.AddRange(New Object() {"Closed - Won", "Closed - Lost", "Inactive"})
        Me.cboStage.Location = New System.Drawing.Point(116, 79)
        Me.cboStage.Name = "cboStage"
        Me.cboStage.Size = New System.Drawing.Size(134, 23)
        Me.cboStage.TabIndex = 53
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 15)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Stage:"
        '
        'chkProcessStage
        '
        Me.chkProcessStage.AutoSize = True
        Me.chkProcessStage.Location = New System.Drawing.Point(25, 51)
        Me.chkProcessStage.Name = "chkProcessStage"
        Me.chkProcessStage.Size = New System.Drawing.Size(76, 19)
        Me.chkProcessStage.TabIndex = 161
        Me.chkProcessStage.Text = "Proccess"
        Me.chkProcessStage.UseVisualStyleBackColor = True
        '
        'chkProbability
        '
        Me.chkProbability.AutoSize = True
        Me.chkProbability.Location = New System.Drawing.Point(16, 83)
        Me.chkProbability.Name = "chkProbability"
        Me.chkProbability.Size = New System.Drawing.Size(83, 19)
        Me.chkProbability.TabIndex = 160
        Me.chkProbability.Text = "Probability"
        Me.chkProbability.UseVisualStyleBackColor = True
        '
        'chkStatus
        '
        Me.chkStatus.AutoSize = True
        Me.chkStatus.Location = New System.Drawing.Point(16, 53)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(60, 19)
        Me.chkStatus.TabIndex = 159
        Me.chkStatus.Text = "Status"
        Me.chkStatus.UseVisualStyleBackColor = True
        '
        'dtActualCloseDate
        '
        Me.dtActualCloseDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtActualCloseDate.Location = New System.Drawing.Point(136, 93)
        Me.dtActualCloseDate.Name = "dtActualCloseDate"
        Me.dtActualCloseDate.Size = New System.Drawing.Size(105, 21)
        Me.dtActualCloseDate.TabIndex = 168
        '
        'dtEstCloseDate
        '
        Me.dtEstCloseDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEstCloseDate.Location = New System.Drawing.Point(136, 68)
        Me.dtEstCloseDate.Name = "dtEstCloseDate"
        Me.dtEstCloseDate.Size = New System.Drawing.Size(105, 21)
        Me.dtEstCloseDate.TabIndex = 167
        '
        'dtOpenDate
        '
        Me.dtOpenDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtOpenDate.Location = New System.Drawing.Point(136, 43)
        Me.dtOpenDate.Name = "dtOpenDate"
        Me.dtOpenDate.Size = New System.Drawing.Size(105, 21)
        Me.dtOpenDate.TabIndex = 166
        '
        'chkActualDate
        '
        Me.chkActualDate.AutoSize = True
        Me.chkActualDate.Location = New System.Drawing.Point(16, 96)
        Me.chkActualDate.Name = "chkActualDate"
        Me.chkActualDate.Size = New System.Drawing.Size(119, 19)
        Me.chkActualDate.TabIndex = 165
        Me.chkActualDate.Text = "Actual Cose Date"
        Me.chkActualDate.UseVisualStyleBackColor = True
        '
        'chkOpenDate
        '
        Me.chkOpenDate.AutoSize = True
        Me.chkOpenDate.Location = New System.Drawing.Point(16, 46)
        Me.chkOpenDate.Name = "chkOpenDate"
        Me.chkOpenDate.Size = New System.Drawing.Size(85, 19)
        Me.chkOpenDate.TabIndex = 163
        Me.chkOpenDate.Text = "Open Date"
        Me.chkOpenDate.UseVisualStyleBackColor = True
        '
        'chkEstCloseDate
        '
        Me.chkEstCloseDate.AutoSize = True
        Me.chkEstCloseDate.Location = New System.Drawing.Point(16, 71)
        Me.chkEstCloseDate.Name = "chkEstCloseDate"
        Me.chkEstCloseDate.Size = New System.Drawing.Size(109, 19)
        Me.chkEstCloseDate.TabIndex = 164
        Me.chkEstCloseDate.Text = "Est. Close Date"
        Me.chkEstCloseDate.UseVisualStyleBackColor = True
        '
        'chkRecordManager
        '
        Me.chkRecordManager.AutoSize = True
        Me.chkRecordManager.Location = New System.Drawing.Point(25, 47)
        Me.chkRecordManager.Name = "chkRecordManager"
        Me.chkRecordManager.Size = New System.Drawing.Size(119, 19)
        Me.chkRecordManager.TabIndex = 161
        Me.chkRecordManager.Text = "Record Manager"
        Me.chkRecordManager.UseVisualStyleBackColor = True
        '
        'cborecordmanager
        '
        Me.cborecordmanager.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cborecordmanager.FormattingEnabled = True
        Me.cborecordmanager.Location = New System.Drawing.Point(57, 82)
        Me.cborecordmanager.Name = "cborecordmanager"
        Me.cborecordmanager.Size = New System.Drawing.Size(193, 23)
        Me.cborecordmanager.TabIndex = 51
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://www.helpcenter.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Change these opportunity values"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(613, 398)
        Me.usrPnlMasterSwitches.TabIndex = 179
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.chkRecordManager)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.cborecordmanager)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(316, 196)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://www.helpcenter.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Record Manager"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex4.TabIndex = 183
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.dtActualCloseDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.dtEstCloseDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.dtOpenDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkEstCloseDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkActualDate)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkOpenDate)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(20, 196)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://www.helpcenter.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Opportunity Dates"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex3.TabIndex = 182
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.numProbability)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboOppStatus)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkProbability)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkStatus)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(20, 47)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://www.helpcenter.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Status / Probability"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex2.TabIndex = 181
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkProcessStage)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboStage)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboProcess)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(316, 47)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://www.helpcenter.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Process / Stage"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(277, 128)
        Me.UsrPanelUrlGallanex1.TabIndex = 180
        '
        'pnkBottom
        '
        Me.pnkBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnkBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnkBottom.Controls.Add(Me.uiBtnOK)
        Me.pnkBottom.Controls.Add(Me.lblText)
        Me.pnkBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnkBottom.Location = New System.Drawing.Point(0, 352)
        Me.pnkBottom.Name = "pnkBottom"
        Me.pnkBottom.Size = New System.Drawing.Size(613, 46)
        Me.pnkBottom.TabIndex = 180
        '
        'UpdateOpportunities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 398)
        Me.Controls.Add(Me.pnkBottom)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateOpportunities"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Update Opportunities"
        CType(Me.numProbability, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.PerformLayout()
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.pnkBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents cboOppStatus As System.Windows.Forms.ComboBox
    Friend WithEvents numProbability As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboStage As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboProcess As System.Windows.Forms.ComboBox
    Friend WithEvents chkProcessStage As System.Windows.Forms.CheckBox
    Friend WithEvents chkProbability As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkActualDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpenDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkEstCloseDate As System.Windows.Forms.CheckBox
    Friend WithEvents dtActualCloseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEstCloseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtOpenDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRecordManager As System.Windows.Forms.CheckBox
    Friend WithEvents cborecordmanager As System.Windows.Forms.ComboBox
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents pnkBottom As System.Windows.Forms.Panel
End Class
