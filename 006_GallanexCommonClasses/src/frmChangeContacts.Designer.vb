Imports Gallanex.Common.UI.ImpactControls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeContacts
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
        Me.pnlMain = New DevExpress.XtraEditors.GroupControl()
        Me.UiBbtnContactsAdd = New Janus.Windows.EditControls.UIButton()
        Me.txtAddContacts = New System.Windows.Forms.TextBox()
        Me.chkContactAdd = New DevExpress.XtraEditors.CheckEdit()
        Me.UiBbtnContacts = New Janus.Windows.EditControls.UIButton()
        Me.txtAttachedContacts = New System.Windows.Forms.TextBox()
        Me.chkContact = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkContactAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.UiBbtnContactsAdd)
        Me.pnlMain.Controls.Add(Me.txtAddContacts)
        Me.pnlMain.Controls.Add(Me.chkContactAdd)
        Me.pnlMain.Controls.Add(Me.UiBbtnContacts)
        Me.pnlMain.Controls.Add(Me.txtAttachedContacts)
        Me.pnlMain.Controls.Add(Me.chkContact)
        Me.pnlMain.Location = New System.Drawing.Point(12, 12)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(489, 204)
        Me.pnlMain.TabIndex = 2
        Me.pnlMain.Text = "Change multiple values"
        '
        'UiBbtnContactsAdd
        '
        Me.UiBbtnContactsAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBbtnContactsAdd.Enabled = False
        Me.UiBbtnContactsAdd.Location = New System.Drawing.Point(387, 82)
        Me.UiBbtnContactsAdd.Name = "UiBbtnContactsAdd"
        Me.UiBbtnContactsAdd.Size = New System.Drawing.Size(93, 24)
        Me.UiBbtnContactsAdd.TabIndex = 194
        Me.UiBbtnContactsAdd.Text = "Select Contacts"
        '
        'txtAddContacts
        '
        Me.txtAddContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddContacts.BackColor = System.Drawing.Color.White
        Me.txtAddContacts.Enabled = False
        Me.txtAddContacts.Location = New System.Drawing.Point(153, 83)
        Me.txtAddContacts.Name = "txtAddContacts"
        Me.txtAddContacts.ReadOnly = True
        Me.txtAddContacts.Size = New System.Drawing.Size(230, 21)
        Me.txtAddContacts.TabIndex = 193
        '
        'chkContactAdd
        '
        Me.chkContactAdd.Location = New System.Drawing.Point(14, 85)
        Me.chkContactAdd.Name = "chkContactAdd"
        Me.chkContactAdd.Properties.Caption = "Add Contact(s):"
        Me.chkContactAdd.Size = New System.Drawing.Size(114, 20)
        Me.chkContactAdd.TabIndex = 195
        '
        'UiBbtnContacts
        '
        Me.UiBbtnContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBbtnContacts.Enabled = False
        Me.UiBbtnContacts.Location = New System.Drawing.Point(387, 46)
        Me.UiBbtnContacts.Name = "UiBbtnContacts"
        Me.UiBbtnContacts.Size = New System.Drawing.Size(93, 24)
        Me.UiBbtnContacts.TabIndex = 3
        Me.UiBbtnContacts.Text = "Select Contacts"
        '
        'txtAttachedContacts
        '
        Me.txtAttachedContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachedContacts.BackColor = System.Drawing.Color.White
        Me.txtAttachedContacts.Enabled = False
        Me.txtAttachedContacts.Location = New System.Drawing.Point(153, 47)
        Me.txtAttachedContacts.Name = "txtAttachedContacts"
        Me.txtAttachedContacts.ReadOnly = True
        Me.txtAttachedContacts.Size = New System.Drawing.Size(230, 21)
        Me.txtAttachedContacts.TabIndex = 0
        '
        'chkContact
        '
        Me.chkContact.Location = New System.Drawing.Point(14, 49)
        Me.chkContact.Name = "chkContact"
        Me.chkContact.Properties.Caption = "Change Contact to:"
        Me.chkContact.Size = New System.Drawing.Size(114, 20)
        Me.chkContact.TabIndex = 190
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(226, 236)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "Change"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(371, 236)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'frmChangeContacts
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(513, 284)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmChangeContacts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Contacts"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.chkContactAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents txtAttachedContacts As System.Windows.Forms.TextBox
    Friend WithEvents chkContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiBbtnContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBbtnContactsAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtAddContacts As System.Windows.Forms.TextBox
    Friend WithEvents chkContactAdd As DevExpress.XtraEditors.CheckEdit
End Class
