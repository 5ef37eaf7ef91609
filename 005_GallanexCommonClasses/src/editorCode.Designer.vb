<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorCode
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
        Me.Button4 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCreateActivity = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Button3 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Button2 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Button1 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.PanelCode = New System.Windows.Forms.Panel()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Button4)
        Me.pnlBottonMaster.Controls.Add(Me.Button2)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCreateActivity)
        Me.pnlBottonMaster.Controls.Add(Me.Button1)
        Me.pnlBottonMaster.Controls.Add(Me.Button3)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 367)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(815, 65)
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(219, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(201, 30)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Add Code to show field value"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'uiBtnCreateActivity
        '
        Me.uiBtnCreateActivity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCreateActivity.Location = New System.Drawing.Point(12, 18)
        Me.uiBtnCreateActivity.Name = "uiBtnCreateActivity"
        Me.uiBtnCreateActivity.Size = New System.Drawing.Size(201, 30)
        Me.uiBtnCreateActivity.TabIndex = 3
        Me.uiBtnCreateActivity.Text = "Add Code to Create Activity"
        Me.uiBtnCreateActivity.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Location = New System.Drawing.Point(441, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 30)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Test"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(703, 18)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 30)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(588, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 30)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PanelCode
        '
        Me.PanelCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCode.Location = New System.Drawing.Point(0, 0)
        Me.PanelCode.Name = "PanelCode"
        Me.PanelCode.Size = New System.Drawing.Size(815, 432)
        Me.PanelCode.TabIndex = 1
        '
        'EditorCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.PanelCode)
        Me.Name = "EditorCode"
        Me.Text = "Code Editor"
        Me.Controls.SetChildIndex(Me.PanelCode, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button2 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Button1 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents PanelCode As System.Windows.Forms.Panel
    Friend WithEvents Button3 As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCreateActivity As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Button4 As Gallanex.Common.UI.ImpactControls.iButton
End Class
