Namespace CustomControls
Partial Class ColorDropDownGallanex
    Inherits System.Windows.Forms.UserControl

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cboColor = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cboColor
        '
        Me.cboColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColor.Location = New System.Drawing.Point(0, 0)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(150, 21)
        Me.cboColor.TabIndex = 0
        '
        'ColorDropDownGallanex
        '
        Me.Controls.Add(Me.cboColor)
        Me.Name = "ColorDropDownGallanex"
        Me.Size = New System.Drawing.Size(150, 24)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboColor As System.Windows.Forms.ComboBox

End Class
End Namespace
