Imports Gallanex.Common.Classes
Partial Class frmSelectColumnDetails
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents propertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton

     <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.propertyGrid1 = New System.Windows.Forms.PropertyGrid()
            Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
            Me.pnlBottonMaster.SuspendLayout()
            Me.SuspendLayout()
            '
            'pnlBottonMaster
            '
            Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
            Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 517)
            Me.pnlBottonMaster.Size = New System.Drawing.Size(564, 65)
            '
            'propertyGrid1
            '
            Me.propertyGrid1.CausesValidation = False
            Me.propertyGrid1.CommandsBackColor = System.Drawing.SystemColors.Menu
            Me.propertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.propertyGrid1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.propertyGrid1.HelpBackColor = System.Drawing.SystemColors.Info
            Me.propertyGrid1.HelpForeColor = System.Drawing.Color.Black
            Me.propertyGrid1.LineColor = System.Drawing.SystemColors.InactiveCaptionText
            Me.propertyGrid1.Location = New System.Drawing.Point(0, 0)
            Me.propertyGrid1.Name = "propertyGrid1"
            Me.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
            Me.propertyGrid1.SelectedObject = Me.uiBtnOK
            Me.propertyGrid1.Size = New System.Drawing.Size(564, 517)
            Me.propertyGrid1.TabIndex = 22
            Me.propertyGrid1.ViewBackColor = System.Drawing.Color.White
            Me.propertyGrid1.ViewForeColor = System.Drawing.Color.Black
            '
            'uiBtnOK
            '
            Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.uiBtnOK.Location = New System.Drawing.Point(214, 17)
            Me.uiBtnOK.Name = "uiBtnOK"
            Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
            Me.uiBtnOK.TabIndex = 29
            Me.uiBtnOK.Text = "&OK"
            '
            'frmSelectColumnDetails
            '
            Me.AcceptButton = Me.uiBtnOK
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
            Me.CancelButton = Me.uiBtnOK
            Me.ClientSize = New System.Drawing.Size(564, 582)
            Me.Controls.Add(Me.propertyGrid1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "frmSelectColumnDetails"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Advanced Column Details"
            Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
            Me.Controls.SetChildIndex(Me.propertyGrid1, 0)
            Me.pnlBottonMaster.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub
End Class
