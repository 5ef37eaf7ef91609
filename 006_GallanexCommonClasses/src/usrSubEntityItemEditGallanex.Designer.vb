<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrSubEntityItemEditGallanex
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrSubEntityItemEditGallanex))
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'errorProvider1
        '
        Me.errorProvider1.ContainerControl = Me
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Nothing
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Navigation_Back.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Navigation_First.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Last.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Navigation_Next.bmp")
        Me.ImageList1.Images.SetKeyName(4, "MathMadeSimple16.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Delete.bmp")
        Me.ImageList1.Images.SetKeyName(6, "ACT_Print.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(8, "new.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Save_Close.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Remove.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Cancel.bmp")
        Me.ImageList1.Images.SetKeyName(12, "OpenParent.bmp")
        Me.ImageList1.Images.SetKeyName(13, "Designer.bmp")
        '
        'usrSubEntityItemEditGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Name = "usrSubEntityItemEditGallanex"
        Me.Size = New System.Drawing.Size(860, 252)
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
