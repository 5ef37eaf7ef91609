<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdCode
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtButtonText = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.IButton1 = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cboActions = New System.Windows.Forms.ComboBox()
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
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 536)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(999, 65)
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(219, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(160, 30)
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
        Me.Button3.Location = New System.Drawing.Point(582, 18)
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
        Me.Button2.Location = New System.Drawing.Point(875, 18)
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
        Me.Button1.Location = New System.Drawing.Point(760, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 30)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PanelCode
        '
        Me.PanelCode.Location = New System.Drawing.Point(12, 89)
        Me.PanelCode.Name = "PanelCode"
        Me.PanelCode.Size = New System.Drawing.Size(987, 323)
        Me.PanelCode.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(197, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Enter the text to display on the button:"
        '
        'txtButtonText
        '
        Me.txtButtonText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtButtonText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.Location = New System.Drawing.Point(36, 46)
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Size = New System.Drawing.Size(187, 20)
        Me.txtButtonText.TabIndex = 38
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.Location = New System.Drawing.Point(25, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(212, 43)
        Me.Panel1.TabIndex = 40
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel2.Location = New System.Drawing.Point(24, 34)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(214, 45)
        Me.Panel2.TabIndex = 41
        '
        'IButton1
        '
        Me.IButton1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.IButton1.Location = New System.Drawing.Point(641, 45)
        Me.IButton1.Name = "IButton1"
        Me.IButton1.Size = New System.Drawing.Size(91, 26)
        Me.IButton1.TabIndex = 42
        Me.IButton1.Text = "Add action"
        Me.IButton1.UseVisualStyleBackColor = True
        '
        'cboActions
        '
        Me.cboActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboActions.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboActions.FormattingEnabled = True
        Me.cboActions.Location = New System.Drawing.Point(315, 46)
        Me.cboActions.Name = "cboActions"
        Me.cboActions.Size = New System.Drawing.Size(320, 24)
        Me.cboActions.TabIndex = 43
        '
        'wzdCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 601)
        Me.Controls.Add(Me.cboActions)
        Me.Controls.Add(Me.IButton1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtButtonText)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "wzdCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wizard Code Editor"
        Me.Controls.SetChildIndex(Me.PanelCode, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.txtButtonText, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.IButton1, 0)
        Me.Controls.SetChildIndex(Me.cboActions, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As UI.ImpactControls.iButton
    Friend WithEvents Button1 As UI.ImpactControls.iButton
    Friend WithEvents PanelCode As System.Windows.Forms.Panel
    Friend WithEvents Button3 As UI.ImpactControls.iButton
    Friend WithEvents uiBtnCreateActivity As UI.ImpactControls.iButton
    Friend WithEvents Button4 As UI.ImpactControls.iButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtButtonText As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents IButton1 As UI.ImpactControls.iButton
    Friend WithEvents cboActions As System.Windows.Forms.ComboBox
End Class
