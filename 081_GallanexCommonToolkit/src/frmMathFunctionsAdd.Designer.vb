<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMathFunctionsAdd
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
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton
        Me.lblFieldC = New System.Windows.Forms.Label
        Me.lblFieldB = New System.Windows.Forms.Label
        Me.lblFieldA = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(146, 211)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 11
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(32, 211)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 10
        Me.uiBtnSave.Text = "&Save"
        '
        'lblFieldC
        '
        Me.lblFieldC.Location = New System.Drawing.Point(46, 157)
        Me.lblFieldC.Name = "lblFieldC"
        Me.lblFieldC.Size = New System.Drawing.Size(208, 16)
        Me.lblFieldC.TabIndex = 9
        Me.lblFieldC.Text = "lblFieldC"
        '
        'lblFieldB
        '
        Me.lblFieldB.Location = New System.Drawing.Point(46, 101)
        Me.lblFieldB.Name = "lblFieldB"
        Me.lblFieldB.Size = New System.Drawing.Size(208, 16)
        Me.lblFieldB.TabIndex = 8
        Me.lblFieldB.Text = "lblFieldB"
        '
        'lblFieldA
        '
        Me.lblFieldA.Location = New System.Drawing.Point(46, 61)
        Me.lblFieldA.Name = "lblFieldA"
        Me.lblFieldA.Size = New System.Drawing.Size(208, 16)
        Me.lblFieldA.TabIndex = 7
        Me.lblFieldA.Text = "lblFieldA"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(38, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Please click on the first field"
        '
        'frmMathFunctionsAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(254, 253)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnSave)
        Me.Controls.Add(Me.lblFieldC)
        Me.Controls.Add(Me.lblFieldB)
        Me.Controls.Add(Me.lblFieldA)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMathFunctionsAdd"
        Me.Text = "frmMathFunctionsAdd"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblFieldC As System.Windows.Forms.Label
    Friend WithEvents lblFieldB As System.Windows.Forms.Label
    Friend WithEvents lblFieldA As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
