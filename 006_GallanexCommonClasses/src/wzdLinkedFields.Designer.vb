<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdLinkedFields
    Inherits Classes.CustomControls.FormGallanex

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
        Me.components = New System.ComponentModel.Container()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wzdLinkedFields))
        Me.gridexLinkedFields = New Janus.Windows.GridEX.GridEX()
        Me.ButtonCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.ButtonOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.dsFields = New System.Data.DataSet()
        Me.dtFields = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstCustomTables = New System.Windows.Forms.ListBox()
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnCreate = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnEditExcel = New DevExpress.XtraEditors.DropDownButton()
        Me.lblExcelFile = New System.Windows.Forms.Label()
        Me.uiBtnImportTable = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnIMprtExcel = New DevExpress.XtraEditors.DropDownButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.lbVisible = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.lbAvail = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.uiBtnMoveDown = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnMoveUp = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemove = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAdd = New DevExpress.XtraEditors.DropDownButton()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.gridexLinkedFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbAvail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Label1)
        Me.pnlBottonMaster.Controls.Add(Me.ButtonCancel)
        Me.pnlBottonMaster.Controls.Add(Me.ButtonOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 355)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(1405, 65)
        '
        'gridexLinkedFields
        '
        Me.gridexLinkedFields.AllowCardSizing = False
        Me.gridexLinkedFields.AllowColumnDrag = False
        Me.gridexLinkedFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gridexLinkedFields.ColumnAutoResize = True
        GridEXLayout2.LayoutString = resources.GetString("gridexLinkedFields_DesignTimeLayout.LayoutString")
        Me.gridexLinkedFields.DesignTimeLayout = GridEXLayout2
        Me.gridexLinkedFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gridexLinkedFields.GroupByBoxVisible = False
        Me.gridexLinkedFields.Location = New System.Drawing.Point(1127, 25)
        Me.gridexLinkedFields.Name = "gridexLinkedFields"
        Me.gridexLinkedFields.OfficeColorScheme = CType(4, Janus.Windows.GridEX.OfficeColorScheme)
        Me.gridexLinkedFields.Size = New System.Drawing.Size(178, 140)
        Me.gridexLinkedFields.TabIndex = 156
        Me.gridexLinkedFields.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(1263, 17)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(130, 36)
        Me.ButtonCancel.TabIndex = 14
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(1127, 17)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(130, 36)
        Me.ButtonOK.TabIndex = 15
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'dsFields
        '
        Me.dsFields.DataSetName = "dsFields"
        Me.dsFields.Tables.AddRange(New System.Data.DataTable() {Me.dtFields})
        '
        'dtFields
        '
        Me.dtFields.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.dtFields.TableName = "dtFields"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "CustomField"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "LookupField"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(295, 47)
        Me.Label1.TabIndex = 157
        Me.Label1.Text = "When the user clicks on the button data from the lookup table is copied into the " & _
    "custom table using the map above."
        '
        'lstCustomTables
        '
        Me.lstCustomTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCustomTables.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCustomTables.ItemHeight = 16
        Me.lstCustomTables.Location = New System.Drawing.Point(903, 25)
        Me.lstCustomTables.Name = "lstCustomTables"
        Me.lstCustomTables.Size = New System.Drawing.Size(179, 308)
        Me.lstCustomTables.Sorted = True
        Me.lstCustomTables.TabIndex = 157
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "")
        Me.imgMenu.Images.SetKeyName(1, "")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "")
        Me.imgMenu.Images.SetKeyName(5, "")
        Me.imgMenu.Images.SetKeyName(6, "")
        Me.imgMenu.Images.SetKeyName(7, "")
        Me.imgMenu.Images.SetKeyName(8, "")
        Me.imgMenu.Images.SetKeyName(9, "")
        Me.imgMenu.Images.SetKeyName(10, "")
        Me.imgMenu.Images.SetKeyName(11, "")
        Me.imgMenu.Images.SetKeyName(12, "")
        Me.imgMenu.Images.SetKeyName(13, "")
        Me.imgMenu.Images.SetKeyName(14, "")
        Me.imgMenu.Images.SetKeyName(15, "")
        Me.imgMenu.Images.SetKeyName(16, "")
        Me.imgMenu.Images.SetKeyName(17, "")
        Me.imgMenu.Images.SetKeyName(18, "")
        Me.imgMenu.Images.SetKeyName(19, "")
        Me.imgMenu.Images.SetKeyName(20, "")
        Me.imgMenu.Images.SetKeyName(21, "")
        Me.imgMenu.Images.SetKeyName(22, "")
        Me.imgMenu.Images.SetKeyName(23, "")
        Me.imgMenu.Images.SetKeyName(24, "")
        Me.imgMenu.Images.SetKeyName(25, "")
        Me.imgMenu.Images.SetKeyName(26, "")
        Me.imgMenu.Images.SetKeyName(27, "")
        Me.imgMenu.Images.SetKeyName(28, "")
        Me.imgMenu.Images.SetKeyName(29, "")
        Me.imgMenu.Images.SetKeyName(30, "")
        Me.imgMenu.Images.SetKeyName(31, "")
        Me.imgMenu.Images.SetKeyName(32, "")
        Me.imgMenu.Images.SetKeyName(33, "")
        Me.imgMenu.Images.SetKeyName(34, "")
        Me.imgMenu.Images.SetKeyName(35, "")
        Me.imgMenu.Images.SetKeyName(36, "")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "")
        Me.imgMenu.Images.SetKeyName(39, "")
        Me.imgMenu.Images.SetKeyName(40, "")
        Me.imgMenu.Images.SetKeyName(41, "")
        Me.imgMenu.Images.SetKeyName(42, "")
        Me.imgMenu.Images.SetKeyName(43, "")
        Me.imgMenu.Images.SetKeyName(44, "")
        Me.imgMenu.Images.SetKeyName(45, "")
        Me.imgMenu.Images.SetKeyName(46, "")
        Me.imgMenu.Images.SetKeyName(47, "")
        Me.imgMenu.Images.SetKeyName(48, "")
        Me.imgMenu.Images.SetKeyName(49, "")
        Me.imgMenu.Images.SetKeyName(50, "")
        Me.imgMenu.Images.SetKeyName(51, "")
        Me.imgMenu.Images.SetKeyName(52, "")
        Me.imgMenu.Images.SetKeyName(53, "")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "")
        Me.imgMenu.Images.SetKeyName(72, "")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "")
        Me.imgMenu.Images.SetKeyName(75, "")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "")
        Me.imgMenu.Images.SetKeyName(81, "")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "ACT_Opps_Dates.bmp")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "")
        Me.imgMenu.Images.SetKeyName(94, "")
        Me.imgMenu.Images.SetKeyName(95, "")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "")
        Me.imgMenu.Images.SetKeyName(101, "")
        Me.imgMenu.Images.SetKeyName(102, "")
        Me.imgMenu.Images.SetKeyName(103, "")
        Me.imgMenu.Images.SetKeyName(104, "")
        Me.imgMenu.Images.SetKeyName(105, "")
        Me.imgMenu.Images.SetKeyName(106, "")
        Me.imgMenu.Images.SetKeyName(107, "")
        Me.imgMenu.Images.SetKeyName(108, "")
        Me.imgMenu.Images.SetKeyName(109, "Docked_Center.bmp")
        Me.imgMenu.Images.SetKeyName(110, "Docked_Footer.bmp")
        Me.imgMenu.Images.SetKeyName(111, "Docked_Left.bmp")
        Me.imgMenu.Images.SetKeyName(112, "Docked_Right.bmp")
        Me.imgMenu.Images.SetKeyName(113, "Docked_Top.bmp")
        Me.imgMenu.Images.SetKeyName(114, "FilterSave.bmp")
        Me.imgMenu.Images.SetKeyName(115, "FilterPanel.bmp")
        Me.imgMenu.Images.SetKeyName(116, "ACT_Opportunity.bmp")
        Me.imgMenu.Images.SetKeyName(117, "ACT_Opps_ProcessStage.bmp")
        Me.imgMenu.Images.SetKeyName(118, "ACT_Opps_Probability.bmp")
        Me.imgMenu.Images.SetKeyName(119, "ACT_Opps_Total.bmp")
        '
        'uiBtnCreate
        '
        Me.uiBtnCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCreate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnCreate.Enabled = False
        Me.uiBtnCreate.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnCreate.Location = New System.Drawing.Point(207, 241)
        Me.uiBtnCreate.Name = "uiBtnCreate"
        Me.uiBtnCreate.Size = New System.Drawing.Size(78, 36)
        Me.uiBtnCreate.TabIndex = 233
        Me.uiBtnCreate.Text = "Import"
        '
        'uiBtnEditExcel
        '
        Me.uiBtnEditExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnEditExcel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnEditExcel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnEditExcel.Location = New System.Drawing.Point(207, 283)
        Me.uiBtnEditExcel.Name = "uiBtnEditExcel"
        Me.uiBtnEditExcel.Size = New System.Drawing.Size(78, 36)
        Me.uiBtnEditExcel.TabIndex = 232
        Me.uiBtnEditExcel.Text = "Edit"
        '
        'lblExcelFile
        '
        Me.lblExcelFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcelFile.Location = New System.Drawing.Point(12, 325)
        Me.lblExcelFile.Name = "lblExcelFile"
        Me.lblExcelFile.Size = New System.Drawing.Size(666, 16)
        Me.lblExcelFile.TabIndex = 231
        Me.lblExcelFile.Text = "lblExcelFile"
        '
        'uiBtnImportTable
        '
        Me.uiBtnImportTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnImportTable.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnImportTable.ImageOptions.ImageIndex = 77
        Me.uiBtnImportTable.ImageOptions.ImageList = Me.imgMenu
        Me.uiBtnImportTable.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnImportTable.Location = New System.Drawing.Point(15, 241)
        Me.uiBtnImportTable.Name = "uiBtnImportTable"
        Me.uiBtnImportTable.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnImportTable.Size = New System.Drawing.Size(186, 36)
        Me.uiBtnImportTable.TabIndex = 230
        Me.uiBtnImportTable.Text = "Select source data from Act"
        '
        'uiBtnIMprtExcel
        '
        Me.uiBtnIMprtExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnIMprtExcel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnIMprtExcel.ImageOptions.ImageIndex = 88
        Me.uiBtnIMprtExcel.ImageOptions.ImageList = Me.imgMenu
        Me.uiBtnIMprtExcel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnIMprtExcel.Location = New System.Drawing.Point(15, 283)
        Me.uiBtnIMprtExcel.Name = "uiBtnIMprtExcel"
        Me.uiBtnIMprtExcel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnIMprtExcel.Size = New System.Drawing.Size(186, 36)
        Me.uiBtnIMprtExcel.TabIndex = 227
        Me.uiBtnIMprtExcel.Text = "Select an excel speadsheet"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(415, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(255, 16)
        Me.Label2.TabIndex = 228
        Me.Label2.Text = "Set the order of the cascading drop downs."
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSource.Location = New System.Drawing.Point(16, 11)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(60, 16)
        Me.lblSource.TabIndex = 229
        Me.lblSource.Text = "lblSource"
        '
        'lbVisible
        '
        Me.lbVisible.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.Location = New System.Drawing.Point(403, 34)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(271, 276)
        Me.lbVisible.TabIndex = 222
        '
        'lbAvail
        '
        Me.lbAvail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.IncrementalSearch = True
        Me.lbAvail.Location = New System.Drawing.Point(15, 34)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(270, 201)
        Me.lbAvail.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbAvail.TabIndex = 221
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnMoveDown.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(301, 143)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnMoveDown.TabIndex = 226
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnMoveUp.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(301, 111)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnMoveUp.TabIndex = 225
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnRemove.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnRemove.Location = New System.Drawing.Point(301, 66)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnRemove.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnRemove.TabIndex = 224
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnAdd.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnAdd.Location = New System.Drawing.Point(301, 34)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdd.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnAdd.TabIndex = 223
        Me.uiBtnAdd.Text = "Add->"
        '
        'wzdLinkedFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1405, 420)
        Me.Controls.Add(Me.uiBtnCreate)
        Me.Controls.Add(Me.uiBtnEditExcel)
        Me.Controls.Add(Me.lblExcelFile)
        Me.Controls.Add(Me.uiBtnImportTable)
        Me.Controls.Add(Me.uiBtnIMprtExcel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.lbVisible)
        Me.Controls.Add(Me.lbAvail)
        Me.Controls.Add(Me.uiBtnMoveDown)
        Me.Controls.Add(Me.uiBtnMoveUp)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.uiBtnAdd)
        Me.Controls.Add(Me.lstCustomTables)
        Me.Controls.Add(Me.gridexLinkedFields)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdLinkedFields"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Linked Fields Property"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.gridexLinkedFields, 0)
        Me.Controls.SetChildIndex(Me.lstCustomTables, 0)
        Me.Controls.SetChildIndex(Me.uiBtnAdd, 0)
        Me.Controls.SetChildIndex(Me.uiBtnRemove, 0)
        Me.Controls.SetChildIndex(Me.uiBtnMoveUp, 0)
        Me.Controls.SetChildIndex(Me.uiBtnMoveDown, 0)
        Me.Controls.SetChildIndex(Me.lbAvail, 0)
        Me.Controls.SetChildIndex(Me.lbVisible, 0)
        Me.Controls.SetChildIndex(Me.lblSource, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.uiBtnIMprtExcel, 0)
        Me.Controls.SetChildIndex(Me.uiBtnImportTable, 0)
        Me.Controls.SetChildIndex(Me.lblExcelFile, 0)
        Me.Controls.SetChildIndex(Me.uiBtnEditExcel, 0)
        Me.Controls.SetChildIndex(Me.uiBtnCreate, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.gridexLinkedFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbAvail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents ButtonOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents gridexLinkedFields As Janus.Windows.GridEX.GridEX
    Friend WithEvents dsFields As System.Data.DataSet
    Friend WithEvents dtFields As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstCustomTables As System.Windows.Forms.ListBox
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnCreate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnEditExcel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lblExcelFile As System.Windows.Forms.Label
    Friend WithEvents uiBtnImportTable As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnIMprtExcel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lbVisible As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents lbAvail As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents uiBtnMoveDown As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnMoveUp As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAdd As DevExpress.XtraEditors.DropDownButton
End Class
