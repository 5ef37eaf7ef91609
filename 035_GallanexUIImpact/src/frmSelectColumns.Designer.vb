<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumns
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbAvail As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbVisible As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkAutoSize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnDetails As Janus.Windows.EditControls.UIButton
    Friend WithEvents spnFrozen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbAvail = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbVisible = New System.Windows.Forms.ListBox
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton
        Me.chkAutoSize = New DevExpress.XtraEditors.CheckEdit
        Me.uiBtnDetails = New Janus.Windows.EditControls.UIButton
        Me.spnFrozen = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.chkAutoSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnFrozen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.Location = New System.Drawing.Point(8, 24)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(184, 264)
        Me.lbAvail.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Available Columns:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(288, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Show these columns in this order:"
        '
        'lbVisible
        '
        Me.lbVisible.Location = New System.Drawing.Point(288, 24)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(184, 264)
        Me.lbVisible.TabIndex = 3
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Location = New System.Drawing.Point(204, 24)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnAdd.TabIndex = 25
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Location = New System.Drawing.Point(204, 56)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnRemove.TabIndex = 26
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(204, 112)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnMoveUp.TabIndex = 27
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(204, 144)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnMoveDown.TabIndex = 28
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(392, 296)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnOK.TabIndex = 30
        Me.uiBtnOK.Text = "&OK"
        '
        'chkAutoSize
        '
        Me.chkAutoSize.Location = New System.Drawing.Point(8, 296)
        Me.chkAutoSize.Name = "chkAutoSize"
        Me.chkAutoSize.Properties.Caption = "Auto-Fit columns ( No vertical scroll )"
        Me.chkAutoSize.Size = New System.Drawing.Size(200, 19)
        Me.chkAutoSize.TabIndex = 31
        '
        'uiBtnDetails
        '
        Me.uiBtnDetails.Location = New System.Drawing.Point(288, 296)
        Me.uiBtnDetails.Name = "uiBtnDetails"
        Me.uiBtnDetails.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnDetails.TabIndex = 32
        Me.uiBtnDetails.Text = "Details"
        Me.uiBtnDetails.Visible = False
        '
        'spnFrozen
        '
        Me.spnFrozen.Location = New System.Drawing.Point(8, 328)
        Me.spnFrozen.Name = "spnFrozen"
        Me.spnFrozen.Size = New System.Drawing.Size(32, 21)
        Me.spnFrozen.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(48, 332)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Frozen Columns"
        '
        'frmSelectColumns
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnOK
        Me.ClientSize = New System.Drawing.Size(490, 360)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.spnFrozen)
        Me.Controls.Add(Me.uiBtnDetails)
        Me.Controls.Add(Me.chkAutoSize)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.uiBtnMoveDown)
        Me.Controls.Add(Me.uiBtnMoveUp)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.uiBtnAdd)
        Me.Controls.Add(Me.lbAvail)
        Me.Controls.Add(Me.lbVisible)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumns"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Columns"
        CType(Me.chkAutoSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnFrozen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
