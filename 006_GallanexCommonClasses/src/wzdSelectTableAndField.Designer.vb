<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectTableAndField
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
        Dim GridEXToolbar_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wzdSelectTableAndField))
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.odsViewNames = New System.Data.DataSet()
        Me.ViewNames = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.GridEXToolbar = New Janus.Windows.GridEX.GridEX()
        Me.cboFieldTypes = New System.Windows.Forms.ComboBox()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 325)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(526, 65)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(248, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(384, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 0
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'odsViewNames
        '
        Me.odsViewNames.DataSetName = "odsViewNames"
        Me.odsViewNames.Tables.AddRange(New System.Data.DataTable() {Me.ViewNames})
        '
        'ViewNames
        '
        Me.ViewNames.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.ViewNames.TableName = "ViewNames"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Visible"
        Me.DataColumn1.DataType = GetType(Boolean)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "icon"
        Me.DataColumn2.DataType = GetType(Object)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ViewName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ViewKey"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "ImageKey"
        '
        'GridEXToolbar
        '
        Me.GridEXToolbar.AllowCardSizing = False
        Me.GridEXToolbar.AllowColumnDrag = False
        Me.GridEXToolbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridEXToolbar.ColumnAutoResize = True
        Me.GridEXToolbar.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXToolbar_DesignTimeLayout.LayoutString = resources.GetString("GridEXToolbar_DesignTimeLayout.LayoutString")
        Me.GridEXToolbar.DesignTimeLayout = GridEXToolbar_DesignTimeLayout
        Me.GridEXToolbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXToolbar.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEXToolbar.GroupByBoxVisible = False
        Me.GridEXToolbar.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXToolbar.Location = New System.Drawing.Point(12, 12)
        Me.GridEXToolbar.Name = "GridEXToolbar"
        Me.GridEXToolbar.Size = New System.Drawing.Size(174, 293)
        Me.GridEXToolbar.TabIndex = 24
        Me.GridEXToolbar.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'cboFieldTypes
        '
        Me.cboFieldTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFieldTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldTypes.FormattingEnabled = True
        Me.cboFieldTypes.Location = New System.Drawing.Point(203, 281)
        Me.cboFieldTypes.Name = "cboFieldTypes"
        Me.cboFieldTypes.Size = New System.Drawing.Size(311, 21)
        Me.cboFieldTypes.TabIndex = 26
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(203, 12)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(311, 264)
        Me.lstFields.Sorted = True
        Me.lstFields.TabIndex = 23
        '
        'wzdSelectTableAndField
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(526, 390)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.cboFieldTypes)
        Me.Controls.Add(Me.GridEXToolbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectTableAndField"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Field Property"
        Me.Controls.SetChildIndex(Me.GridEXToolbar, 0)
        Me.Controls.SetChildIndex(Me.cboFieldTypes, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEXToolbar As Janus.Windows.GridEX.GridEX
    Friend WithEvents cboFieldTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents odsViewNames As System.Data.DataSet
    Friend WithEvents ViewNames As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
End Class
