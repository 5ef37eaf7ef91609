<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityResources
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

    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents CheckedListBoxGallanex1 As Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex

    'Note: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.CheckedListBoxGallanex1 = New Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 261)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(319, 53)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(101, 11)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1003
        Me.uiBtnOK.Text = "OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(207, 11)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1002
        Me.uiBtnCancel.Text = "Cancel"
        '
        'CheckedListBoxGallanex1
        '
        Me.CheckedListBoxGallanex1.ACTBindable = True
        Me.CheckedListBoxGallanex1.ACTField = ""
        Me.CheckedListBoxGallanex1.ACTFieldDescriptor = Nothing
        Me.CheckedListBoxGallanex1.ACTSecurity = ""
        Me.CheckedListBoxGallanex1.BackColor = System.Drawing.Color.White
        Me.CheckedListBoxGallanex1.CheckOnClick = True
        Me.CheckedListBoxGallanex1.EntityBindingSource = Nothing
        Me.CheckedListBoxGallanex1.EntityBitMap = Nothing
        Me.CheckedListBoxGallanex1.EntityDescriptor = Nothing
        Me.CheckedListBoxGallanex1.EntityIcon = Nothing
        Me.CheckedListBoxGallanex1.EntityList = Nothing
        Me.CheckedListBoxGallanex1.EntityManager = Nothing
        Me.CheckedListBoxGallanex1.EntityName = ""
        Me.CheckedListBoxGallanex1.FieldDescriptor = Nothing
        Me.CheckedListBoxGallanex1.FormattingEnabled = True
        Me.CheckedListBoxGallanex1.HostFramework = Nothing
        Me.CheckedListBoxGallanex1.isEnabled = True
        Me.CheckedListBoxGallanex1.isVisible = True
        Me.CheckedListBoxGallanex1.Location = New System.Drawing.Point(12, 12)
        Me.CheckedListBoxGallanex1.Name = "CheckedListBoxGallanex1"
        Me.CheckedListBoxGallanex1.Size = New System.Drawing.Size(295, 228)
        Me.CheckedListBoxGallanex1.TabIndex = 1
        Me.CheckedListBoxGallanex1.Tooltip = ""
        Me.CheckedListBoxGallanex1.Value = ""
        Me.CheckedListBoxGallanex1.ValueSeparator = "; "
        '
        'frmActivityResources
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 314)
        Me.Controls.Add(Me.CheckedListBoxGallanex1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmActivityResources"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Activity Resources"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.CheckedListBoxGallanex1, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
