<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntityTemplates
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
        Me.components = New System.ComponentModel.Container
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Create a custom table with demo data. This can be removed at any time.", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Create a new custom table from one of these templates", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Duplicate an existing table in ACT!", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Automobiles", "Wizard.bmp")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Brokers", "new.gif")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 1", "ACT.gif")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 2", "ACT.gif")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 3", "ACT.gif")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 4", "ACT.gif")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 5", "ACT.gif")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 6", "ACT.gif")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 7", "ACT.gif")
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 8", 0)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Item 9", 0)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Mortgages", "new.gif")
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Mortgages - Designed by Sample Author of Example Software", "new.gif")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntityTemplates))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnUseSelected = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.uiBtnGetMore = New System.Windows.Forms.Button
        Me.lstviewTemplates = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "ACT.gif")
        Me.ImageList1.Images.SetKeyName(1, "new.gif")
        Me.ImageList1.Images.SetKeyName(2, "Wizard.bmp")
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(414, 517)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 149
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnUseSelected
        '
        Me.uiBtnUseSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnUseSelected.Enabled = False
        Me.uiBtnUseSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnUseSelected.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnUseSelected.Location = New System.Drawing.Point(288, 517)
        Me.uiBtnUseSelected.Name = "uiBtnUseSelected"
        Me.uiBtnUseSelected.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnUseSelected.TabIndex = 148
        Me.uiBtnUseSelected.Text = "&Use Selected"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 443)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(473, 20)
        Me.Label1.TabIndex = 151
        Me.Label1.Text = "or select a template as a starting point, then  click ""Use Selected"""
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 423)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(484, 19)
        Me.Label2.TabIndex = 152
        Me.Label2.Text = "You can start with a blank template by selecting ""(Blank) "" at the top of the lis" & _
            "t"
        '
        'uiBtnGetMore
        '
        Me.uiBtnGetMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnGetMore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnGetMore.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnGetMore.Location = New System.Drawing.Point(11, 468)
        Me.uiBtnGetMore.Name = "uiBtnGetMore"
        Me.uiBtnGetMore.Size = New System.Drawing.Size(252, 30)
        Me.uiBtnGetMore.TabIndex = 153
        Me.uiBtnGetMore.Text = "Get more templates from the web..."
        '
        'lstviewTemplates
        '
        Me.lstviewTemplates.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lstviewTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstviewTemplates.BackColor = System.Drawing.Color.White
        Me.lstviewTemplates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstviewTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstviewTemplates.FullRowSelect = True
        Me.lstviewTemplates.GridLines = True
        ListViewGroup1.Header = "Create a custom table with demo data. This can be removed at any time."
        ListViewGroup1.Name = "DemoData"
        ListViewGroup1.Tag = "DemoData"
        ListViewGroup2.Header = "Create a new custom table from one of these templates"
        ListViewGroup2.Name = "Templates"
        ListViewGroup2.Tag = "Templates"
        ListViewGroup3.Header = "Duplicate an existing table in ACT!"
        ListViewGroup3.Name = "ACT"
        ListViewGroup3.Tag = "ACT"
        Me.lstviewTemplates.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3})
        ListViewItem1.Group = ListViewGroup1
        ListViewItem2.Group = ListViewGroup2
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.Group = ListViewGroup3
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.Group = ListViewGroup3
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.Group = ListViewGroup3
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.Group = ListViewGroup3
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.Group = ListViewGroup3
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.Group = ListViewGroup3
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.Group = ListViewGroup3
        ListViewItem9.StateImageIndex = 0
        ListViewItem10.Group = ListViewGroup3
        ListViewItem11.Group = ListViewGroup3
        ListViewItem12.Group = ListViewGroup2
        ListViewItem12.StateImageIndex = 0
        ListViewItem13.Group = ListViewGroup2
        ListViewItem13.StateImageIndex = 0
        Me.lstviewTemplates.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13})
        Me.lstviewTemplates.Location = New System.Drawing.Point(11, 9)
        Me.lstviewTemplates.Margin = New System.Windows.Forms.Padding(0)
        Me.lstviewTemplates.MultiSelect = False
        Me.lstviewTemplates.Name = "lstviewTemplates"
        Me.lstviewTemplates.Size = New System.Drawing.Size(505, 400)
        Me.lstviewTemplates.SmallImageList = Me.ImageList1
        Me.lstviewTemplates.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstviewTemplates.TabIndex = 154
        Me.lstviewTemplates.TileSize = New System.Drawing.Size(1, 1)
        Me.lstviewTemplates.UseCompatibleStateImageBehavior = False
        Me.lstviewTemplates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Template Name"
        Me.ColumnHeader1.Width = 502
        '
        'frmEntityTemplates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(526, 553)
        Me.Controls.Add(Me.lstviewTemplates)
        Me.Controls.Add(Me.uiBtnGetMore)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnUseSelected)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntityTemplates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Table"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnUseSelected As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnGetMore As System.Windows.Forms.Button
    Friend WithEvents lstviewTemplates As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
