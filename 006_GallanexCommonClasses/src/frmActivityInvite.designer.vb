<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityInvite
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
        Me.InvitaionList1 = New Gallanex.Common.Classes.ActivityControls.InvitaionList
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New Janus.Windows.EditControls.UIComboBox
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 321)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(280, 55)
        '
        'InvitaionList1
        '
        Me.InvitaionList1.ACTBindable = False
        Me.InvitaionList1.ACTField = "ACTIVITY Users"
        Me.InvitaionList1.Activity = Nothing
        Me.InvitaionList1.ActivityTemplate = Nothing
        Me.InvitaionList1.ACTSecurity = ""
        Me.InvitaionList1.ACTTable = "ACTIVITY Users"
        Me.InvitaionList1.BackColor = System.Drawing.Color.White
        Me.InvitaionList1.EntityBindingSource = Nothing
        Me.InvitaionList1.EntityBitMap = Nothing
        Me.InvitaionList1.EntityDescriptor = Nothing
        Me.InvitaionList1.EntityIcon = Nothing
        Me.InvitaionList1.EntityList = Nothing
        Me.InvitaionList1.EntityManager = Nothing
        Me.InvitaionList1.HostApplication = Nothing
        Me.InvitaionList1.HostFramework = Nothing
        Me.InvitaionList1.isEnabled = True
        Me.InvitaionList1.isVisible = True
        Me.InvitaionList1.Location = New System.Drawing.Point(12, 12)
        Me.InvitaionList1.Name = "InvitaionList1"
        Me.InvitaionList1.ShowAllUsers = "True"
        Me.InvitaionList1.Size = New System.Drawing.Size(256, 252)
        Me.InvitaionList1.TabIndex = 999
        Me.InvitaionList1.TabStop = False
        Me.InvitaionList1.Tooltip = ""
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(62, 13)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1001
        Me.uiBtnOK.Text = "OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(168, 13)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1000
        Me.uiBtnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 1000
        Me.Label1.Text = "Scheduled For:"
        '
        'ComboBox1
        '
        Me.ComboBox1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(97, 283)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(171, 21)
        Me.ComboBox1.TabIndex = 1002
        '
        'frmActivityInvite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(280, 376)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.InvitaionList1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmActivityInvite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Activity Invite"
        Me.Controls.SetChildIndex(Me.InvitaionList1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.ComboBox1, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InvitaionList1 As Gallanex.Common.Classes.ActivityControls.InvitaionList
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As Janus.Windows.EditControls.UIComboBox

End Class
