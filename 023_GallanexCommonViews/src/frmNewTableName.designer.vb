<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewTableName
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
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkContacts = New System.Windows.Forms.CheckBox
        Me.chkCompanies = New System.Windows.Forms.CheckBox
        Me.chkGroups = New System.Windows.Forms.CheckBox
        Me.chkOpps = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblWarning = New System.Windows.Forms.Label
        Me.txtDisplayName = New Gallanex.Common.Classes.CustomControls.TextBoxRounded
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 171)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(356, 55)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(234, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(110, 31)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(118, 12)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(110, 31)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "&Save"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(33, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 20)
        Me.Label1.TabIndex = 182
        Me.Label1.Text = "View name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkContacts
        '
        Me.chkContacts.AutoSize = True
        Me.chkContacts.Checked = True
        Me.chkContacts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContacts.Location = New System.Drawing.Point(118, 63)
        Me.chkContacts.Name = "chkContacts"
        Me.chkContacts.Size = New System.Drawing.Size(69, 17)
        Me.chkContacts.TabIndex = 183
        Me.chkContacts.Text = "Contacts"
        Me.chkContacts.UseVisualStyleBackColor = True
        '
        'chkCompanies
        '
        Me.chkCompanies.AutoSize = True
        Me.chkCompanies.Checked = True
        Me.chkCompanies.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompanies.Location = New System.Drawing.Point(118, 82)
        Me.chkCompanies.Name = "chkCompanies"
        Me.chkCompanies.Size = New System.Drawing.Size(78, 17)
        Me.chkCompanies.TabIndex = 184
        Me.chkCompanies.Text = "Companies"
        Me.chkCompanies.UseVisualStyleBackColor = True
        '
        'chkGroups
        '
        Me.chkGroups.AutoSize = True
        Me.chkGroups.Location = New System.Drawing.Point(118, 101)
        Me.chkGroups.Name = "chkGroups"
        Me.chkGroups.Size = New System.Drawing.Size(60, 17)
        Me.chkGroups.TabIndex = 185
        Me.chkGroups.Text = "Groups"
        Me.chkGroups.UseVisualStyleBackColor = True
        '
        'chkOpps
        '
        Me.chkOpps.AutoSize = True
        Me.chkOpps.Location = New System.Drawing.Point(118, 120)
        Me.chkOpps.Name = "chkOpps"
        Me.chkOpps.Size = New System.Drawing.Size(91, 17)
        Me.chkOpps.TabIndex = 186
        Me.chkOpps.Text = "Opportunities"
        Me.chkOpps.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(47, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 187
        Me.Label2.Text = "Attach to:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWarning.Location = New System.Drawing.Point(19, 140)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(321, 26)
        Me.lblWarning.TabIndex = 188
        '
        'txtDisplayName
        '
        Me.txtDisplayName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDisplayName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplayName.BackGroundColor = System.Drawing.Color.White
        Me.txtDisplayName.BorderColor = System.Drawing.Color.DarkGray
        Me.txtDisplayName.BorderSize = 1
        Me.txtDisplayName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDisplayName.CornerDiameter = 4
        Me.txtDisplayName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Text
        Me.txtDisplayName.DateValue = New Date(CType(0, Long))
        Me.txtDisplayName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisplayName.FontColor = System.Drawing.Color.Black
        Me.txtDisplayName.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisplayName.hasPickList = False
        Me.txtDisplayName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Line
        Me.txtDisplayName.isReadOnly = False
        Me.txtDisplayName.LabelText = Nothing
        Me.txtDisplayName.LabelWidth = 90
        Me.txtDisplayName.LayoutFieldText = ""
        Me.txtDisplayName.LayoutLabelText = ""
        Me.txtDisplayName.Location = New System.Drawing.Point(118, 25)
        Me.txtDisplayName.MultiLine = False
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtDisplayName.ShowLabel = False
        Me.txtDisplayName.Size = New System.Drawing.Size(152, 22)
        Me.txtDisplayName.SoftenUnFocus = True
        Me.txtDisplayName.TabIndex = 189
        Me.txtDisplayName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplayName.Value = ""
        '
        'frmNewTableName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 226)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkOpps)
        Me.Controls.Add(Me.chkGroups)
        Me.Controls.Add(Me.chkCompanies)
        Me.Controls.Add(Me.chkContacts)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmNewTableName"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New View"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.chkContacts, 0)
        Me.Controls.SetChildIndex(Me.chkCompanies, 0)
        Me.Controls.SetChildIndex(Me.chkGroups, 0)
        Me.Controls.SetChildIndex(Me.chkOpps, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblWarning, 0)
        Me.Controls.SetChildIndex(Me.txtDisplayName, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkContacts As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompanies As System.Windows.Forms.CheckBox
    Friend WithEvents chkGroups As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpps As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As Gallanex.Common.Classes.CustomControls.TextBoxRounded
End Class
