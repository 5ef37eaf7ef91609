<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNextNumber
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
        Me.components = New System.ComponentModel.Container()
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNextNumber))
        Me.uiBtnSelect = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.DataSet1 = New System.Data.DataSet()
        Me.NextNumber = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.uibtnUntitle = New System.Windows.Forms.Button()
        Me.uibtnSameName = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.UiBtnEdit = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnNew = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnDelete = New DevExpress.XtraEditors.DropDownButton()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NextNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnSelect
        '
        Me.uiBtnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelect.Enabled = False
        Me.uiBtnSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelect.Location = New System.Drawing.Point(10, 14)
        Me.uiBtnSelect.Name = "uiBtnSelect"
        Me.uiBtnSelect.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSelect.TabIndex = 0
        Me.uiBtnSelect.Text = "Create"
        Me.uiBtnSelect.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(10, 50)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.ColumnAutoResize = True
        Me.GridEX1.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Hierarchical = True
        Me.GridEX1.Location = New System.Drawing.Point(12, 14)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(449, 289)
        Me.GridEX1.TabIndex = 3
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.NextNumber})
        '
        'NextNumber
        '
        Me.NextNumber.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7})
        Me.NextNumber.TableName = "NextNumber"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Description"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "LastNumber"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "NextNumber"
        Me.DataColumn3.ColumnName = "NextNumber"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "IsRandom"
        Me.DataColumn4.ColumnName = "IsRandom"
        Me.DataColumn4.DataType = GetType(Boolean)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "RandomLength"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.AutoIncrement = True
        Me.DataColumn6.ColumnName = "ID"
        Me.DataColumn6.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "IsStatic"
        Me.DataColumn7.DataType = GetType(Boolean)
        '
        'uibtnUntitle
        '
        Me.uibtnUntitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnUntitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnUntitle.Location = New System.Drawing.Point(10, 105)
        Me.uibtnUntitle.Name = "uibtnUntitle"
        Me.uibtnUntitle.Size = New System.Drawing.Size(100, 30)
        Me.uibtnUntitle.TabIndex = 2
        Me.uibtnUntitle.Text = "'Untitled'"
        Me.uibtnUntitle.UseVisualStyleBackColor = True
        '
        'uibtnSameName
        '
        Me.uibtnSameName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnSameName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnSameName.Location = New System.Drawing.Point(10, 142)
        Me.uibtnSameName.Name = "uibtnSameName"
        Me.uibtnSameName.Size = New System.Drawing.Size(100, 30)
        Me.uibtnSameName.TabIndex = 7
        Me.uibtnSameName.Text = "Same Name"
        Me.uibtnSameName.UseVisualStyleBackColor = True
        Me.uibtnSameName.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnSelect)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uibtnUntitle)
        Me.Panel1.Controls.Add(Me.uibtnSameName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(467, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(133, 351)
        Me.Panel1.TabIndex = 188
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_New.png")
        Me.imgButtons.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgButtons.Images.SetKeyName(2, "tb_Delete.png")
        Me.imgButtons.Images.SetKeyName(3, "tb_Duplicate.png")
        Me.imgButtons.Images.SetKeyName(4, "tb_checkMark.png")
        Me.imgButtons.Images.SetKeyName(5, "tb_lock_go.png")
        Me.imgButtons.Images.SetKeyName(6, "tb_Pivot.png")
        Me.imgButtons.Images.SetKeyName(7, "tb_Chart.png")
        Me.imgButtons.Images.SetKeyName(8, "tb_Ie.png")
        Me.imgButtons.Images.SetKeyName(9, "tb_project.png")
        Me.imgButtons.Images.SetKeyName(10, "tb_LM_Radius.png")
        Me.imgButtons.Images.SetKeyName(11, "tb_LM_Radius - Selected.png")
        Me.imgButtons.Images.SetKeyName(12, "download_cloud.png")
        '
        'UiBtnEdit
        '
        Me.UiBtnEdit.ImageIndex = 1
        Me.UiBtnEdit.ImageList = Me.imgButtons
        Me.UiBtnEdit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnEdit.Location = New System.Drawing.Point(141, 311)
        Me.UiBtnEdit.Name = "UiBtnEdit"
        Me.UiBtnEdit.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnEdit.ShowArrowButton = False
        Me.UiBtnEdit.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnEdit.TabIndex = 190
        Me.UiBtnEdit.Text = "Modify Series"
        '
        'UiBtnNew
        '
        Me.UiBtnNew.ImageIndex = 0
        Me.UiBtnNew.ImageList = Me.imgButtons
        Me.UiBtnNew.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnNew.Location = New System.Drawing.Point(15, 311)
        Me.UiBtnNew.Name = "UiBtnNew"
        Me.UiBtnNew.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnNew.ShowArrowButton = False
        Me.UiBtnNew.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnNew.TabIndex = 189
        Me.UiBtnNew.Text = "Create Series"
        '
        'UiBtnDelete
        '
        Me.UiBtnDelete.ImageIndex = 2
        Me.UiBtnDelete.ImageList = Me.imgButtons
        Me.UiBtnDelete.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnDelete.Location = New System.Drawing.Point(267, 311)
        Me.UiBtnDelete.Name = "UiBtnDelete"
        Me.UiBtnDelete.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnDelete.ShowArrowButton = False
        Me.UiBtnDelete.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnDelete.TabIndex = 191
        Me.UiBtnDelete.Text = "Remove Series"
        '
        'frmNextNumber
        '
        Me.AcceptButton = Me.uiBtnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(600, 351)
        Me.Controls.Add(Me.UiBtnEdit)
        Me.Controls.Add(Me.UiBtnNew)
        Me.Controls.Add(Me.UiBtnDelete)
        Me.Controls.Add(Me.GridEX1)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNextNumber"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Next Number ( Automatically Generated )"
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NextNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnSelect As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents NextNumber As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents uibtnUntitle As System.Windows.Forms.Button
    Friend WithEvents uibtnSameName As System.Windows.Forms.Button
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents UiBtnEdit As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnNew As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnDelete As DevExpress.XtraEditors.DropDownButton
End Class
