<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrComponentControlGeneric
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrComponentControlGeneric))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlGenericView = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "Find.ico")
        Me.ImageList1.Images.SetKeyName(1, "Query.bmp")
        Me.ImageList1.Images.SetKeyName(2, "QueryClear.bmp")
        '
        'pnlGenericView
        '
        Me.pnlGenericView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGenericView.Location = New System.Drawing.Point(0, 0)
        Me.pnlGenericView.Name = "pnlGenericView"
        Me.pnlGenericView.Size = New System.Drawing.Size(939, 287)
        Me.pnlGenericView.TabIndex = 9
        '
        'usrComponentControlGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlGenericView)
        Me.Name = "usrComponentControlGeneric"
        Me.Size = New System.Drawing.Size(939, 287)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlGenericView As System.Windows.Forms.Panel

End Class
