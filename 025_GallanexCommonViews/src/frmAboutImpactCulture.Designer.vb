Imports Gallanex.Common.Classes
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactCulture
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
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.usrPnlRegistration = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.txtSQLStatement = New System.Windows.Forms.TextBox
        Me.lblSQLStatement = New System.Windows.Forms.Label
        Me.txtboxSpecificCulture = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.radACTDataBase = New System.Windows.Forms.RadioButton
        Me.radenUS = New System.Windows.Forms.RadioButton
        Me.radACTUI = New System.Windows.Forms.RadioButton
        Me.radSpecific = New System.Windows.Forms.RadioButton
        Me.lblApplicationCulture = New System.Windows.Forms.Label
        Me.lblActDatabaseCulture = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.usrPnlRegistration.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(358, 16)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(87, 33)
        Me.uiBtnOK.TabIndex = 132
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(466, 16)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(87, 33)
        Me.uiBtnCancel.TabIndex = 133
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'usrPnlRegistration
        '
        Me.usrPnlRegistration.BackColor = System.Drawing.Color.White
        Me.usrPnlRegistration.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlRegistration.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlRegistration.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlRegistration.Controls.Add(Me.txtSQLStatement)
        Me.usrPnlRegistration.Controls.Add(Me.lblSQLStatement)
        Me.usrPnlRegistration.Controls.Add(Me.txtboxSpecificCulture)
        Me.usrPnlRegistration.Controls.Add(Me.Label1)
        Me.usrPnlRegistration.Controls.Add(Me.radACTDataBase)
        Me.usrPnlRegistration.Controls.Add(Me.radenUS)
        Me.usrPnlRegistration.Controls.Add(Me.radACTUI)
        Me.usrPnlRegistration.Controls.Add(Me.radSpecific)
        Me.usrPnlRegistration.Controls.Add(Me.lblApplicationCulture)
        Me.usrPnlRegistration.Controls.Add(Me.lblActDatabaseCulture)
        Me.usrPnlRegistration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlRegistration.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlRegistration.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlRegistration.Name = "usrPnlRegistration"
        Me.usrPnlRegistration.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlRegistration.PanelHelpURL = "http://help.vendor.example/help.aspx"
        Me.usrPnlRegistration.PanelHotTrack = False
        Me.usrPnlRegistration.PanelShowHelp = False
        Me.usrPnlRegistration.PanelShowVideo = False
        Me.usrPnlRegistration.PanelTitle = "ACT! SQL Culture Settings"
        Me.usrPnlRegistration.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlRegistration.Size = New System.Drawing.Size(581, 357)
        Me.usrPnlRegistration.TabIndex = 181
        '
        'txtSQLStatement
        '
        Me.txtSQLStatement.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSQLStatement.Location = New System.Drawing.Point(34, 246)
        Me.txtSQLStatement.Multiline = True
        Me.txtSQLStatement.Name = "txtSQLStatement"
        Me.txtSQLStatement.ReadOnly = True
        Me.txtSQLStatement.Size = New System.Drawing.Size(485, 104)
        Me.txtSQLStatement.TabIndex = 145
        '
        'lblSQLStatement
        '
        Me.lblSQLStatement.AutoSize = True
        Me.lblSQLStatement.Location = New System.Drawing.Point(31, 228)
        Me.lblSQLStatement.Name = "lblSQLStatement"
        Me.lblSQLStatement.Size = New System.Drawing.Size(90, 15)
        Me.lblSQLStatement.TabIndex = 144
        Me.lblSQLStatement.Text = "SQL Statement"
        '
        'txtboxSpecificCulture
        '
        Me.txtboxSpecificCulture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtboxSpecificCulture.Location = New System.Drawing.Point(359, 190)
        Me.txtboxSpecificCulture.Name = "txtboxSpecificCulture"
        Me.txtboxSpecificCulture.Size = New System.Drawing.Size(100, 21)
        Me.txtboxSpecificCulture.TabIndex = 143
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(356, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 142
        Me.Label1.Text = "en-US"
        '
        'radACTDataBase
        '
        Me.radACTDataBase.AutoSize = True
        Me.radACTDataBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radACTDataBase.Location = New System.Drawing.Point(34, 146)
        Me.radACTDataBase.Name = "radACTDataBase"
        Me.radACTDataBase.Size = New System.Drawing.Size(286, 20)
        Me.radACTDataBase.TabIndex = 141
        Me.radACTDataBase.TabStop = True
        Me.radACTDataBase.Text = "Use the date format from the ACT! database"
        Me.radACTDataBase.UseVisualStyleBackColor = True
        '
        'radenUS
        '
        Me.radenUS.AutoSize = True
        Me.radenUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radenUS.Location = New System.Drawing.Point(34, 102)
        Me.radenUS.Name = "radenUS"
        Me.radenUS.Size = New System.Drawing.Size(285, 20)
        Me.radenUS.TabIndex = 140
        Me.radenUS.TabStop = True
        Me.radenUS.Text = "Use the English (American) date time format"
        Me.radenUS.UseVisualStyleBackColor = True
        '
        'radACTUI
        '
        Me.radACTUI.AutoSize = True
        Me.radACTUI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radACTUI.Location = New System.Drawing.Point(34, 58)
        Me.radACTUI.Name = "radACTUI"
        Me.radACTUI.Size = New System.Drawing.Size(294, 20)
        Me.radACTUI.TabIndex = 138
        Me.radACTUI.TabStop = True
        Me.radACTUI.Text = "Use the date format from the ACT! application"
        Me.radACTUI.UseVisualStyleBackColor = True
        '
        'radSpecific
        '
        Me.radSpecific.AutoSize = True
        Me.radSpecific.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radSpecific.Location = New System.Drawing.Point(34, 190)
        Me.radSpecific.Name = "radSpecific"
        Me.radSpecific.Size = New System.Drawing.Size(209, 20)
        Me.radSpecific.TabIndex = 139
        Me.radSpecific.TabStop = True
        Me.radSpecific.Text = "Use a specific date time format"
        Me.radSpecific.UseVisualStyleBackColor = True
        '
        'lblApplicationCulture
        '
        Me.lblApplicationCulture.AutoSize = True
        Me.lblApplicationCulture.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationCulture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplicationCulture.Location = New System.Drawing.Point(356, 58)
        Me.lblApplicationCulture.Name = "lblApplicationCulture"
        Me.lblApplicationCulture.Size = New System.Drawing.Size(151, 16)
        Me.lblApplicationCulture.TabIndex = 134
        Me.lblApplicationCulture.Text = "lblApplicationCulture"
        '
        'lblActDatabaseCulture
        '
        Me.lblActDatabaseCulture.AutoSize = True
        Me.lblActDatabaseCulture.BackColor = System.Drawing.Color.Transparent
        Me.lblActDatabaseCulture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActDatabaseCulture.Location = New System.Drawing.Point(356, 146)
        Me.lblActDatabaseCulture.Name = "lblActDatabaseCulture"
        Me.lblActDatabaseCulture.Size = New System.Drawing.Size(163, 16)
        Me.lblActDatabaseCulture.TabIndex = 132
        Me.lblActDatabaseCulture.Text = "lblActDatabaseCulture"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 357)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(581, 61)
        Me.Panel1.TabIndex = 182
        '
        'frmAboutImpactCulture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 418)
        Me.Controls.Add(Me.usrPnlRegistration)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpactCulture"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT! SQL Culture"
        Me.usrPnlRegistration.ResumeLayout(False)
        Me.usrPnlRegistration.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents usrPnlRegistration As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblActDatabaseCulture As System.Windows.Forms.Label
    Friend WithEvents lblApplicationCulture As System.Windows.Forms.Label
    Friend WithEvents radACTUI As System.Windows.Forms.RadioButton
    Friend WithEvents radSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents radACTDataBase As System.Windows.Forms.RadioButton
    Friend WithEvents radenUS As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtboxSpecificCulture As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLStatement As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLStatement As System.Windows.Forms.Label
End Class
