<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasterDesignerPreviewForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MasterDesignerPreviewForm))
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Nothing
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavBarControl1.DragDropFlags = CType((DevExpress.XtraNavBar.NavBarDragDrop.AllowLinkDragDrop Or DevExpress.XtraNavBar.NavBarDragDrop.AllowGroupDragDrop), DevExpress.XtraNavBar.NavBarDragDrop)
        Me.NavBarControl1.ExplorerBarShowGroupButtons = False
        Me.NavBarControl1.ExplorerBarShowGroupCaptions = True
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl1.Margin = New System.Windows.Forms.Padding(5)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.NavBarGroupPadding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 1014
        Me.NavBarControl1.OptionsNavPane.ShowGroupsInRows = True
        Me.NavBarControl1.ShowDropDown = False
        Me.NavBarControl1.ShowGroupImages = True
        Me.NavBarControl1.Size = New System.Drawing.Size(1014, 763)
        Me.NavBarControl1.TabIndex = 6
        Me.NavBarControl1.Text = "x"
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.StackedNavBarViewInfoRegistrator
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "excel_copy.ico")
        Me.ImageCollection1.Images.SetKeyName(1, "pdf.ico")
        Me.ImageCollection1.Images.SetKeyName(2, "Printer_Small.ico")
        Me.ImageCollection1.Images.SetKeyName(3, "email.ico")
        '
        'MasterDesignerPreviewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 763)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Name = "MasterDesignerPreviewForm"
        Me.Text = "Form2"
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
End Class
