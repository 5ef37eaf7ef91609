<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEntityManageAttached
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntityManageAttached))
        Me.btnClose = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.barAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.bbAddNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAddExisiting = New DevExpress.XtraBars.BarButtonItem()
        Me.bbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbReplace = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDuplicate = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnClose)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 419)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(322, 65)
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(196, 21)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(114, 32)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.Color.White
        Me.DataGridView1.Location = New System.Drawing.Point(0, 79)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(322, 340)
        Me.DataGridView1.TabIndex = 10
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'RibbonControl1
        '
        Me.RibbonControl1.AllowMdiChildButtons = False
        Me.RibbonControl1.AllowMinimizeRibbon = False
        Me.RibbonControl1.ApplicationButtonDropDownControl = Me.DataGridView1
        Me.RibbonControl1.BackColor = System.Drawing.Color.White
        Me.RibbonControl1.Controller = Me.barAndDockingController1
        Me.RibbonControl1.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.RibbonControl1.SearchEditItem, Me.bbAddNew, Me.bbAddExisiting, Me.bbEdit, Me.bbReplace, Me.bbDuplicate})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 7
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2013
        Me.RibbonControl1.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowItemCaptionsInPageHeader = True
        Me.RibbonControl1.ShowMoreCommandsButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowPageHeadersInFormCaption = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl1.ShowQatLocationSelector = False
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(322, 79)
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        Me.RibbonControl1.TransparentEditorsMode = DevExpress.Utils.DefaultBoolean.[True]
        '
        'barAndDockingController1
        '
        Me.barAndDockingController1.LookAndFeel.SkinName = "Office 2019 White"
        Me.barAndDockingController1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.barAndDockingController1.PropertiesBar.AllowLinkLighting = False
        '
        'bbAddNew
        '
        Me.bbAddNew.Caption = "New"
        Me.bbAddNew.Id = 1
        Me.bbAddNew.ImageOptions.Image = CType(resources.GetObject("bbAddNew.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAddNew.ImageOptions.LargeImage = CType(resources.GetObject("bbAddNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAddNew.Name = "bbAddNew"
        '
        'bbAddExisiting
        '
        Me.bbAddExisiting.Caption = "Select"
        Me.bbAddExisiting.Id = 2
        Me.bbAddExisiting.ImageOptions.Image = CType(resources.GetObject("bbAddExisiting.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAddExisiting.ImageOptions.LargeImage = CType(resources.GetObject("bbAddExisiting.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAddExisiting.Name = "bbAddExisiting"
        '
        'bbEdit
        '
        Me.bbEdit.Caption = "Edit"
        Me.bbEdit.Enabled = False
        Me.bbEdit.Id = 3
        Me.bbEdit.ImageOptions.Image = CType(resources.GetObject("bbEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEdit.ImageOptions.LargeImage = CType(resources.GetObject("bbEdit.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEdit.Name = "bbEdit"
        '
        'bbReplace
        '
        Me.bbReplace.Caption = "Replace"
        Me.bbReplace.Enabled = False
        Me.bbReplace.Id = 4
        Me.bbReplace.ImageOptions.Image = CType(resources.GetObject("bbReplace.ImageOptions.Image"), System.Drawing.Image)
        Me.bbReplace.ImageOptions.LargeImage = CType(resources.GetObject("bbReplace.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbReplace.Name = "bbReplace"
        '
        'bbDuplicate
        '
        Me.bbDuplicate.Caption = "Duplicate"
        Me.bbDuplicate.Enabled = False
        Me.bbDuplicate.Id = 5
        Me.bbDuplicate.ImageOptions.Image = CType(resources.GetObject("bbDuplicate.ImageOptions.Image"), System.Drawing.Image)
        Me.bbDuplicate.ImageOptions.LargeImage = CType(resources.GetObject("bbDuplicate.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbDuplicate.Name = "bbDuplicate"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbAddExisiting)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbAddNew)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbEdit)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbDuplicate)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbReplace)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Actions"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbAddNew)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbAddExisiting)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbEdit)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbReplace)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbDuplicate)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "RibbonPageGroup1"
        '
        'frmEntityManageAttached
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(322, 484)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmEntityManageAttached"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Contacts"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.RibbonControl1, 0)
        Me.Controls.SetChildIndex(Me.DataGridView1, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbAddNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAddExisiting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbReplace As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbDuplicate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Private WithEvents barAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
End Class
