<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactCulture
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
        Me.radACTUI = New System.Windows.Forms.RadioButton()
        Me.radenUS = New System.Windows.Forms.RadioButton()
        Me.radACTDataBase = New System.Windows.Forms.RadioButton()
        Me.radSpecific = New System.Windows.Forms.RadioButton()
        Me.lblApplicationCulture = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblActDatabaseCulture = New System.Windows.Forms.Label()
        Me.txtboxSpecificCulture = New System.Windows.Forms.TextBox()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'radACTUI
        '
        Me.radACTUI.AutoSize = True
        Me.radACTUI.Location = New System.Drawing.Point(28, 19)
        Me.radACTUI.Name = "radACTUI"
        Me.radACTUI.Size = New System.Drawing.Size(294, 20)
        Me.radACTUI.TabIndex = 0
        Me.radACTUI.TabStop = True
        Me.radACTUI.Text = "Use the date format from the ACT! application"
        Me.radACTUI.UseVisualStyleBackColor = True
        '
        'radenUS
        '
        Me.radenUS.AutoSize = True
        Me.radenUS.Location = New System.Drawing.Point(28, 55)
        Me.radenUS.Name = "radenUS"
        Me.radenUS.Size = New System.Drawing.Size(285, 20)
        Me.radenUS.TabIndex = 1
        Me.radenUS.TabStop = True
        Me.radenUS.Text = "Use the English (American) date time format"
        Me.radenUS.UseVisualStyleBackColor = True
        '
        'radACTDataBase
        '
        Me.radACTDataBase.AutoSize = True
        Me.radACTDataBase.Location = New System.Drawing.Point(28, 91)
        Me.radACTDataBase.Name = "radACTDataBase"
        Me.radACTDataBase.Size = New System.Drawing.Size(286, 20)
        Me.radACTDataBase.TabIndex = 2
        Me.radACTDataBase.TabStop = True
        Me.radACTDataBase.Text = "Use the date format from the ACT! database"
        Me.radACTDataBase.UseVisualStyleBackColor = True
        '
        'radSpecific
        '
        Me.radSpecific.AutoSize = True
        Me.radSpecific.Location = New System.Drawing.Point(28, 127)
        Me.radSpecific.Name = "radSpecific"
        Me.radSpecific.Size = New System.Drawing.Size(209, 20)
        Me.radSpecific.TabIndex = 3
        Me.radSpecific.TabStop = True
        Me.radSpecific.Text = "Use a specific date time format"
        Me.radSpecific.UseVisualStyleBackColor = True
        '
        'lblApplicationCulture
        '
        Me.lblApplicationCulture.AutoSize = True
        Me.lblApplicationCulture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplicationCulture.Location = New System.Drawing.Point(360, 21)
        Me.lblApplicationCulture.Name = "lblApplicationCulture"
        Me.lblApplicationCulture.Size = New System.Drawing.Size(151, 16)
        Me.lblApplicationCulture.TabIndex = 4
        Me.lblApplicationCulture.Text = "lblApplicationCulture"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(360, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "en-US"
        '
        'lblActDatabaseCulture
        '
        Me.lblActDatabaseCulture.AutoSize = True
        Me.lblActDatabaseCulture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActDatabaseCulture.Location = New System.Drawing.Point(360, 93)
        Me.lblActDatabaseCulture.Name = "lblActDatabaseCulture"
        Me.lblActDatabaseCulture.Size = New System.Drawing.Size(163, 16)
        Me.lblActDatabaseCulture.TabIndex = 6
        Me.lblActDatabaseCulture.Text = "lblActDatabaseCulture"
        '
        'txtboxSpecificCulture
        '
        Me.txtboxSpecificCulture.Location = New System.Drawing.Point(360, 127)
        Me.txtboxSpecificCulture.Name = "txtboxSpecificCulture"
        Me.txtboxSpecificCulture.Size = New System.Drawing.Size(100, 22)
        Me.txtboxSpecificCulture.TabIndex = 7
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.Location = New System.Drawing.Point(360, 191)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 8
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(474, 191)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 9
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.radACTUI)
        Me.Panel1.Controls.Add(Me.radenUS)
        Me.Panel1.Controls.Add(Me.radACTDataBase)
        Me.Panel1.Controls.Add(Me.txtboxSpecificCulture)
        Me.Panel1.Controls.Add(Me.radSpecific)
        Me.Panel1.Controls.Add(Me.lblActDatabaseCulture)
        Me.Panel1.Controls.Add(Me.lblApplicationCulture)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(585, 171)
        Me.Panel1.TabIndex = 10
        '
        'frmAboutImpactCulture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 239)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpactCulture"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT! SQL Culture"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents radACTUI As System.Windows.Forms.RadioButton
    Friend WithEvents radenUS As System.Windows.Forms.RadioButton
    Friend WithEvents radACTDataBase As System.Windows.Forms.RadioButton
    Friend WithEvents radSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents lblApplicationCulture As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblActDatabaseCulture As System.Windows.Forms.Label
    Friend WithEvents txtboxSpecificCulture As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
