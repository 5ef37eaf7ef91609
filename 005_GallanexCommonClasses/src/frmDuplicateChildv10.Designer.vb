<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDuplicateChildv10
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDuplicateChildv10))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkOpps = New System.Windows.Forms.CheckBox()
        Me.chkGroups = New System.Windows.Forms.CheckBox()
        Me.chkCompanies = New System.Windows.Forms.CheckBox()
        Me.chkContacts = New System.Windows.Forms.CheckBox()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboEntityNames = New System.Windows.Forms.ComboBox()
        Me.txtDisplayName = New System.Windows.Forms.TextBox()
        Me.chkCopyData = New System.Windows.Forms.CheckBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.SuspendLayout
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(21, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 20)
        Me.Label2.TabIndex = 192
        Me.Label2.Text = "Attach new table to:"
        '
        'chkOpps
        '
        Me.chkOpps.AutoSize = true
        Me.chkOpps.Location = New System.Drawing.Point(190, 184)
        Me.chkOpps.Name = "chkOpps"
        Me.chkOpps.Size = New System.Drawing.Size(88, 17)
        Me.chkOpps.TabIndex = 191
        Me.chkOpps.Text = "Opportunities"
        Me.chkOpps.UseVisualStyleBackColor = true
        '
        'chkGroups
        '
        Me.chkGroups.AutoSize = true
        Me.chkGroups.Location = New System.Drawing.Point(190, 165)
        Me.chkGroups.Name = "chkGroups"
        Me.chkGroups.Size = New System.Drawing.Size(60, 17)
        Me.chkGroups.TabIndex = 190
        Me.chkGroups.Text = "Groups"
        Me.chkGroups.UseVisualStyleBackColor = true
        '
        'chkCompanies
        '
        Me.chkCompanies.AutoSize = true
        Me.chkCompanies.Checked = true
        Me.chkCompanies.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompanies.Location = New System.Drawing.Point(190, 146)
        Me.chkCompanies.Name = "chkCompanies"
        Me.chkCompanies.Size = New System.Drawing.Size(78, 17)
        Me.chkCompanies.TabIndex = 189
        Me.chkCompanies.Text = "Companies"
        Me.chkCompanies.UseVisualStyleBackColor = true
        '
        'chkContacts
        '
        Me.chkContacts.AutoSize = true
        Me.chkContacts.Checked = true
        Me.chkContacts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContacts.Location = New System.Drawing.Point(190, 127)
        Me.chkContacts.Name = "chkContacts"
        Me.chkContacts.Size = New System.Drawing.Size(68, 17)
        Me.chkContacts.TabIndex = 188
        Me.chkContacts.Text = "Contacts"
        Me.chkContacts.UseVisualStyleBackColor = true
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(326, 236)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 194
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(190, 236)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnSave.TabIndex = 193
        Me.uiBtnSave.Text = "&Save"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 14)
        Me.Label1.TabIndex = 195
        Me.Label1.Text = "Select the custom table to duplicate:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(229, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 20)
        Me.Label3.TabIndex = 196
        Me.Label3.Text = "Enter the name of the new table:"
        '
        'cboEntityNames
        '
        Me.cboEntityNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntityNames.FormattingEnabled = true
        Me.cboEntityNames.Location = New System.Drawing.Point(24, 41)
        Me.cboEntityNames.Name = "cboEntityNames"
        Me.cboEntityNames.Size = New System.Drawing.Size(171, 21)
        Me.cboEntityNames.TabIndex = 197
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Location = New System.Drawing.Point(231, 40)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(181, 20)
        Me.txtDisplayName.TabIndex = 198
        '
        'chkCopyData
        '
        Me.chkCopyData.AutoSize = true
        Me.chkCopyData.Location = New System.Drawing.Point(24, 87)
        Me.chkCopyData.Name = "chkCopyData"
        Me.chkCopyData.Size = New System.Drawing.Size(232, 17)
        Me.chkCopyData.TabIndex = 199
        Me.chkCopyData.Text = "Copy all data  ( OFF creates an empty table)"
        Me.chkCopyData.UseVisualStyleBackColor = true
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWarning.Location = New System.Drawing.Point(34, 204)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(406, 17)
        Me.lblWarning.TabIndex = 200
        '
        'frmDuplicateChildv10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(468, 286)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.chkCopyData)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.cboEntityNames)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnSave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkOpps)
        Me.Controls.Add(Me.chkGroups)
        Me.Controls.Add(Me.chkCompanies)
        Me.Controls.Add(Me.chkContacts)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmDuplicateChildv10"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicate Custom Table"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOpps As System.Windows.Forms.CheckBox
    Friend WithEvents chkGroups As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents chkContacts As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboEntityNames As System.Windows.Forms.ComboBox
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents chkCopyData As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
End Class
