<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNextNumber
    Inherits System.Windows.Forms.Form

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
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNextNumber))
        Me.uiBtnSelect = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnAdd = New System.Windows.Forms.Button
        Me.uiBtnChange = New System.Windows.Forms.Button
        Me.uiBtnRemove = New System.Windows.Forms.Button
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.DataSet1 = New System.Data.DataSet
        Me.NextNumber = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.uibtnUntitle = New System.Windows.Forms.Button
        Me.uibtnSameName = New System.Windows.Forms.Button
        Me.CheckBoxGallanex1 = New System.Windows.Forms.CheckBox
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NextNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnSelect
        '
        Me.uiBtnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelect.Enabled = False
        Me.uiBtnSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelect.Location = New System.Drawing.Point(17, 21)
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
        Me.uiBtnCancel.Location = New System.Drawing.Point(17, 62)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnAdd.Location = New System.Drawing.Point(21, 300)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(258, 26)
        Me.uiBtnAdd.TabIndex = 4
        Me.uiBtnAdd.Text = "Add Series"
        Me.uiBtnAdd.UseVisualStyleBackColor = True
        '
        'uiBtnChange
        '
        Me.uiBtnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnChange.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnChange.Location = New System.Drawing.Point(285, 300)
        Me.uiBtnChange.Name = "uiBtnChange"
        Me.uiBtnChange.Size = New System.Drawing.Size(126, 26)
        Me.uiBtnChange.TabIndex = 5
        Me.uiBtnChange.Text = "Edit  Series"
        Me.uiBtnChange.UseVisualStyleBackColor = True
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnRemove.Location = New System.Drawing.Point(417, 300)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(128, 26)
        Me.uiBtnRemove.TabIndex = 6
        Me.uiBtnRemove.Text = "Remove  Series"
        Me.uiBtnRemove.UseVisualStyleBackColor = True
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEX1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridEX1.ColumnAutoResize = True
        Me.GridEX1.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX1.Hierarchical = True
        Me.GridEX1.Location = New System.Drawing.Point(22, 49)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(524, 239)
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
        Me.uibtnUntitle.Location = New System.Drawing.Point(17, 105)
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
        Me.uibtnSameName.Location = New System.Drawing.Point(17, 142)
        Me.uibtnSameName.Name = "uibtnSameName"
        Me.uibtnSameName.Size = New System.Drawing.Size(100, 30)
        Me.uibtnSameName.TabIndex = 7
        Me.uibtnSameName.Text = "Same Name"
        Me.uibtnSameName.UseVisualStyleBackColor = True
        Me.uibtnSameName.Visible = False
        '
        'CheckBoxGallanex1
        '
        Me.CheckBoxGallanex1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxGallanex1.AutoSize = True
        Me.CheckBoxGallanex1.Checked = True
        Me.CheckBoxGallanex1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxGallanex1.Location = New System.Drawing.Point(22, 336)
        Me.CheckBoxGallanex1.Name = "CheckBoxGallanex1"
        Me.CheckBoxGallanex1.Size = New System.Drawing.Size(289, 19)
        Me.CheckBoxGallanex1.TabIndex = 8
        Me.CheckBoxGallanex1.Text = "Use this window when adding new opportunities"
        Me.CheckBoxGallanex1.UseVisualStyleBackColor = True
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.GridEX1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.CheckBoxGallanex1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnChange)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnAdd)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnRemove)
        Me.UsrPanelUrlGallanex2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://helpdesk.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Select Next Number"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(565, 379)
        Me.UsrPanelUrlGallanex2.TabIndex = 187
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnSelect)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uibtnUntitle)
        Me.Panel1.Controls.Add(Me.uibtnSameName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(565, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(140, 379)
        Me.Panel1.TabIndex = 188
        '
        'frmNextNumber
        '
        Me.AcceptButton = Me.uiBtnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(705, 379)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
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
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnSelect As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnAdd As System.Windows.Forms.Button
    Friend WithEvents uiBtnChange As System.Windows.Forms.Button
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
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
    Friend WithEvents CheckBoxGallanex1 As System.Windows.Forms.CheckBox
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
