<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathFunctionsColor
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiColorResultColor = New Janus.Windows.EditControls.UIColorButton()
        Me.UiColorFormulaColor = New Janus.Windows.EditControls.UIColorButton()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Button1)
        Me.pnlBottonMaster.Controls.Add(Me.Button2)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 119)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(402, 65)
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(257, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 36)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(110, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 36)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 200
        Me.Label1.Text = "Border color for 'results' field"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 13)
        Me.Label2.TabIndex = 201
        Me.Label2.Text = "Border color for 'formula' field(s)"
        '
        'uiColorResultColor
        '
        Me.uiColorResultColor.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.uiColorResultColor.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.uiColorResultColor.ColorPicker.Name = ""
        Me.uiColorResultColor.ColorPicker.ShowMoreColorsButton = False
        Me.uiColorResultColor.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.uiColorResultColor.ColorPicker.TabIndex = 0
        Me.uiColorResultColor.Location = New System.Drawing.Point(221, 23)
        Me.uiColorResultColor.Name = "uiColorResultColor"
        Me.uiColorResultColor.Size = New System.Drawing.Size(166, 27)
        Me.uiColorResultColor.TabIndex = 202
        Me.uiColorResultColor.Text = "UiColorButton1"
        '
        'UiColorFormulaColor
        '
        Me.UiColorFormulaColor.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorFormulaColor.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorFormulaColor.ColorPicker.Name = ""
        Me.UiColorFormulaColor.ColorPicker.ShowMoreColorsButton = False
        Me.UiColorFormulaColor.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorFormulaColor.ColorPicker.TabIndex = 0
        Me.UiColorFormulaColor.Location = New System.Drawing.Point(221, 68)
        Me.UiColorFormulaColor.Name = "UiColorFormulaColor"
        Me.UiColorFormulaColor.Size = New System.Drawing.Size(166, 27)
        Me.UiColorFormulaColor.TabIndex = 203
        Me.UiColorFormulaColor.Text = "UiColorButton1"
        '
        'frmMathFunctionsColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 184)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uiColorResultColor)
        Me.Controls.Add(Me.UiColorFormulaColor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmMathFunctionsColor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Math Colors"
        Me.Controls.SetChildIndex(Me.UiColorFormulaColor, 0)
        Me.Controls.SetChildIndex(Me.uiColorResultColor, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiColorResultColor As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiColorFormulaColor As Janus.Windows.EditControls.UIColorButton
End Class
