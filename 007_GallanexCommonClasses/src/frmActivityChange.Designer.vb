<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityChange
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents chkPriority As System.Windows.Forms.CheckBox
    Friend WithEvents chkType As System.Windows.Forms.CheckBox
    Friend WithEvents chkRegarding As System.Windows.Forms.CheckBox
    Friend WithEvents txtRegarding As System.Windows.Forms.TextBox
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox
    Friend WithEvents calDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents chkLocation As System.Windows.Forms.CheckBox
    Friend WithEvents UsrPanelUrlGallanex2 As usrPanelUrlGallanex
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents cboPriority As System.Windows.Forms.ComboBox
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.chkPriority = New System.Windows.Forms.CheckBox
        Me.chkType = New System.Windows.Forms.CheckBox
        Me.chkRegarding = New System.Windows.Forms.CheckBox
        Me.txtRegarding = New System.Windows.Forms.TextBox
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.calDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.chkLocation = New System.Windows.Forms.CheckBox
        Me.UsrPanelUrlGallanex2 = New usrPanelUrlGallanex
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.cboPriority = New System.Windows.Forms.ComboBox
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(375, 235)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(255, 235)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 4
        Me.uiBtnOK.Text = "Change"
        '
        'chkPriority
        '
        Me.chkPriority.AutoSize = True
        Me.chkPriority.Location = New System.Drawing.Point(28, 107)
        Me.chkPriority.Name = "chkPriority"
        Me.chkPriority.Size = New System.Drawing.Size(125, 19)
        Me.chkPriority.TabIndex = 38
        Me.chkPriority.Text = "Change Priority to:"
        Me.chkPriority.UseVisualStyleBackColor = True
        '
        'chkType
        '
        Me.chkType.AutoSize = True
        Me.chkType.Location = New System.Drawing.Point(28, 79)
        Me.chkType.Name = "chkType"
        Me.chkType.Size = New System.Drawing.Size(114, 19)
        Me.chkType.TabIndex = 40
        Me.chkType.Text = "Change Type to:"
        Me.chkType.UseVisualStyleBackColor = True
        '
        'chkRegarding
        '
        Me.chkRegarding.AutoSize = True
        Me.chkRegarding.Location = New System.Drawing.Point(28, 135)
        Me.chkRegarding.Name = "chkRegarding"
        Me.chkRegarding.Size = New System.Drawing.Size(146, 19)
        Me.chkRegarding.TabIndex = 42
        Me.chkRegarding.Text = "Change Regarding to:"
        Me.chkRegarding.UseVisualStyleBackColor = True
        '
        'txtRegarding
        '
        Me.txtRegarding.Enabled = False
        Me.txtRegarding.Location = New System.Drawing.Point(197, 131)
        Me.txtRegarding.Name = "txtRegarding"
        Me.txtRegarding.Size = New System.Drawing.Size(240, 21)
        Me.txtRegarding.TabIndex = 43
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.Location = New System.Drawing.Point(28, 51)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(114, 19)
        Me.chkDate.TabIndex = 44
        Me.chkDate.Text = "Change Date to:"
        Me.chkDate.UseVisualStyleBackColor = True
        '
        'calDate
        '
        Me.calDate.DropDownCalendar.Name = ""
        Me.calDate.Enabled = False
        Me.calDate.Location = New System.Drawing.Point(197, 48)
        Me.calDate.Name = "calDate"
        Me.calDate.Size = New System.Drawing.Size(240, 21)
        Me.calDate.TabIndex = 45
        Me.calDate.Value = New Date(2009, 6, 18, 0, 0, 0, 0)
        '
        'txtLocation
        '
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(197, 159)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(240, 21)
        Me.txtLocation.TabIndex = 47
        '
        'chkLocation
        '
        Me.chkLocation.AutoSize = True
        Me.chkLocation.Location = New System.Drawing.Point(28, 163)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Size = New System.Drawing.Size(135, 19)
        Me.chkLocation.TabIndex = 46
        Me.chkLocation.Text = "Change Location to:"
        Me.chkLocation.UseVisualStyleBackColor = True
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboType)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.cboPriority)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtRegarding)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkDate)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkPriority)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkRegarding)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.txtLocation)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.calDate)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkType)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkLocation)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(12, 12)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Change Values"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(463, 205)
        Me.UsrPanelUrlGallanex2.TabIndex = 180
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Enabled = False
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(197, 77)
        Me.cboType.Margin = New System.Windows.Forms.Padding(2)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(240, 23)
        Me.cboType.TabIndex = 181
        '
        'cboPriority
        '
        Me.cboPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriority.Enabled = False
        Me.cboPriority.FormattingEnabled = True
        Me.cboPriority.Location = New System.Drawing.Point(197, 103)
        Me.cboPriority.Margin = New System.Windows.Forms.Padding(2)
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Size = New System.Drawing.Size(240, 23)
        Me.cboPriority.TabIndex = 118
        '
        'frmActivityChange
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(489, 279)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmActivityChange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change"
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
