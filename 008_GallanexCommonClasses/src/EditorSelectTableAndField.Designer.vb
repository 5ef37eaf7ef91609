<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorSelectTableAndField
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorSelectTableAndField))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.odsViewNames = New System.Data.DataSet
        Me.ViewNames = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.usrPnlFill = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.GridEXToolbar = New Janus.Windows.GridEX.GridEX
        Me.cboFieldTypes = New System.Windows.Forms.ComboBox
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.Panel1.SuspendLayout()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlFill.SuspendLayout()
        CType(Me.GridEXToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 349)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(510, 50)
        Me.Panel1.TabIndex = 180
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(271, 10)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(392, 10)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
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
        'usrPnlFill
        '
        Me.usrPnlFill.BackColor = System.Drawing.Color.White
        Me.usrPnlFill.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlFill.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.Controls.Add(Me.GridEXToolbar)
        Me.usrPnlFill.Controls.Add(Me.cboFieldTypes)
        Me.usrPnlFill.Controls.Add(Me.lstFields)
        Me.usrPnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlFill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlFill.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlFill.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlFill.Name = "usrPnlFill"
        Me.usrPnlFill.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlFill.PanelHelpURL = "http://www.helpdesk.example/help.aspx"
        Me.usrPnlFill.PanelHotTrack = False
        Me.usrPnlFill.PanelShowHelp = False
        Me.usrPnlFill.PanelShowVideo = False
        Me.usrPnlFill.PanelTitle = "Select the field to attach to this control"
        Me.usrPnlFill.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlFill.Size = New System.Drawing.Size(510, 349)
        Me.usrPnlFill.TabIndex = 179
        '
        'GridEXToolbar
        '
        Me.GridEXToolbar.AllowCardSizing = False
        Me.GridEXToolbar.AllowColumnDrag = False
        Me.GridEXToolbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridEXToolbar.ColumnAutoResize = True
        Me.GridEXToolbar.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout1.LayoutString = resources.GetString("GridEXToolbar_DesignTimeLayout.LayoutString")
        Me.GridEXToolbar.DesignTimeLayout = GridEXLayout1
        Me.GridEXToolbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXToolbar.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEXToolbar.GroupByBoxVisible = False
        Me.GridEXToolbar.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXToolbar.Location = New System.Drawing.Point(20, 48)
        Me.GridEXToolbar.Name = "GridEXToolbar"
        Me.GridEXToolbar.Size = New System.Drawing.Size(160, 279)
        Me.GridEXToolbar.TabIndex = 24
        Me.GridEXToolbar.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'cboFieldTypes
        '
        Me.cboFieldTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFieldTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldTypes.FormattingEnabled = True
        Me.cboFieldTypes.Location = New System.Drawing.Point(198, 48)
        Me.cboFieldTypes.Name = "cboFieldTypes"
        Me.cboFieldTypes.Size = New System.Drawing.Size(286, 23)
        Me.cboFieldTypes.TabIndex = 26
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.ItemHeight = 15
        Me.lstFields.Location = New System.Drawing.Point(198, 77)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(286, 244)
        Me.lstFields.Sorted = True
        Me.lstFields.TabIndex = 23
        '
        'EditorSelectTableAndField
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(510, 399)
        Me.Controls.Add(Me.usrPnlFill)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorSelectTableAndField"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Field"
        Me.Panel1.ResumeLayout(False)
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlFill.ResumeLayout(False)
        CType(Me.GridEXToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEXToolbar As Janus.Windows.GridEX.GridEX
    Friend WithEvents cboFieldTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents usrPnlFill As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents odsViewNames As System.Data.DataSet
    Friend WithEvents ViewNames As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
End Class
