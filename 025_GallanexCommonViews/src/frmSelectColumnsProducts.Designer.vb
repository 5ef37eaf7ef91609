Partial Class frmSelectColumnsProducts

    Inherits Classes.CustomControls.FormGallanex

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents chkMultiLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbAvail As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbVisible As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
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
        Me.lbAvail = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbVisible = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton
        Me.chkAutoSize = New DevExpress.XtraEditors.CheckEdit
        Me.uiBtnDetails = New Janus.Windows.EditControls.UIButton
        Me.spnFrozen = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkMultiLine = New DevExpress.XtraEditors.CheckEdit
        CType(Me.spnFrozen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.ACTField = Nothing
        Me.lbAvail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.Location = New System.Drawing.Point(8, 24)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(184, 199)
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
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(297, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Show these columns in this order:"
        '
        'lbVisible
        '
        Me.lbVisible.ACTField = Nothing
        Me.lbVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.Location = New System.Drawing.Point(297, 24)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(184, 199)
        Me.lbVisible.TabIndex = 3
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(204, 24)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnAdd.TabIndex = 25
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(204, 56)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnRemove.TabIndex = 26
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(204, 97)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnMoveUp.TabIndex = 27
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(204, 133)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnMoveDown.TabIndex = 28
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(381, 298)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 30
        Me.uiBtnOK.Text = "&OK"
        '
        'chkAutoSize
        '
        Me.chkAutoSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoSize.Location = New System.Drawing.Point(8, 240)
        Me.chkAutoSize.Name = "chkAutoSize"
        Me.chkAutoSize.Size = New System.Drawing.Size(200, 24)
        Me.chkAutoSize.TabIndex = 31
        Me.chkAutoSize.Text = "Auto-Fit columns ( No vertical scroll )"
        '
        'uiBtnDetails
        '
        Me.uiBtnDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDetails.Location = New System.Drawing.Point(297, 241)
        Me.uiBtnDetails.Name = "uiBtnDetails"
        Me.uiBtnDetails.Size = New System.Drawing.Size(184, 30)
        Me.uiBtnDetails.TabIndex = 32
        Me.uiBtnDetails.Text = "Format Column"
        '
        'spnFrozen
        '
        Me.spnFrozen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.spnFrozen.Location = New System.Drawing.Point(8, 269)
        Me.spnFrozen.Name = "spnFrozen"
        Me.spnFrozen.Size = New System.Drawing.Size(32, 21)
        Me.spnFrozen.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(48, 273)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Frozen Columns"
        '
        'chkMultiLine
        '
        Me.chkMultiLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMultiLine.Location = New System.Drawing.Point(8, 298)
        Me.chkMultiLine.Name = "chkMultiLine"
        Me.chkMultiLine.Size = New System.Drawing.Size(200, 24)
        Me.chkMultiLine.TabIndex = 35
        Me.chkMultiLine.Text = "Allow Mulit-Line Descriptions"
        '
        'frmSelectColumnsProducts
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnOK
        Me.ClientSize = New System.Drawing.Size(492, 341)
        Me.Controls.Add(Me.chkMultiLine)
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
        Me.Name = "frmSelectColumnsProducts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Columns"
        CType(Me.spnFrozen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
