<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrQueryBuilder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrQueryBuilder))
        Me.pnlContainerFillQuery = New System.Windows.Forms.SplitContainer
        Me.QueryBuilder1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
        Me.SplitContainerBottom = New System.Windows.Forms.SplitContainer
        Me.SyntaxEditorControl1 = New Global.Gallanex.Common.Utilities.SyntaxRichTextBox
        Me.panelDashboard = New System.Windows.Forms.Panel
        Me.GridEXDashboard = New Janus.Windows.GridEX.GridEX
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.chkAutoReziseColumnsDashboard = New System.Windows.Forms.CheckBox
        Me.uiBtnFiltersDashboard = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.uiBtnDashDesigneColumns = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.uiBtnExportXMLQuery = New System.Windows.Forms.Button
        Me.uiBtnExportExcelQuery = New System.Windows.Forms.Button
        Me.GridEXResultsQuery = New Janus.Windows.GridEX.GridEX
        Me.plainTextSQLBuilder1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.PlainTextSQLBuilder(Me.components)
        Me.MssqlSyntaxProvider1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider(Me.components)
        Me.oledbMetadataProvider1 = New ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider(Me.components)
        Me.pnlContainerFillQuery.Panel1.SuspendLayout()
        Me.pnlContainerFillQuery.Panel2.SuspendLayout()
        Me.pnlContainerFillQuery.SuspendLayout()
        Me.SplitContainerBottom.Panel1.SuspendLayout()
        Me.SplitContainerBottom.Panel2.SuspendLayout()
        Me.SplitContainerBottom.SuspendLayout()
        Me.panelDashboard.SuspendLayout()
        CType(Me.GridEXDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlContainerFillQuery
        '
        Me.pnlContainerFillQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContainerFillQuery.Location = New System.Drawing.Point(0, 0)
        Me.pnlContainerFillQuery.Name = "pnlContainerFillQuery"
        Me.pnlContainerFillQuery.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlContainerFillQuery.Panel1
        '
        Me.pnlContainerFillQuery.Panel1.Controls.Add(Me.QueryBuilder1)
        '
        'pnlContainerFillQuery.Panel2
        '
        Me.pnlContainerFillQuery.Panel2.Controls.Add(Me.SplitContainerBottom)
        Me.pnlContainerFillQuery.Size = New System.Drawing.Size(761, 735)
        Me.pnlContainerFillQuery.SplitterDistance = 328
        Me.pnlContainerFillQuery.SplitterWidth = 8
        Me.pnlContainerFillQuery.TabIndex = 12
        Me.pnlContainerFillQuery.Visible = False
        '
        'QueryBuilder1
        '
        Me.QueryBuilder1.AddObjectFormOptions.Height = 342
        Me.QueryBuilder1.AddObjectFormOptions.MinimumSize = New System.Drawing.Size(430, 430)
        Me.QueryBuilder1.AddObjectFormOptions.ShowProcedures = False
        Me.QueryBuilder1.AddObjectFormOptions.Width = 300
        Me.QueryBuilder1.CheckedFieldsCountInCaption = True
        Me.QueryBuilder1.CriteriaListOptions.ConditionColumnWidth = 116
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListHeight = 135
        Me.QueryBuilder1.CriteriaListOptions.ExpressionColumnWidth = 156
        Me.QueryBuilder1.CriteriaListOptions.InitialOrColumnsCount = 4
        Me.QueryBuilder1.CriteriaListOptions.SortOrderColumnWidth = 65
        Me.QueryBuilder1.CriteriaListOptions.SortTypeColumnWidth = 65
        Me.QueryBuilder1.DefaultDiagramObjectWidth = 250
        Me.QueryBuilder1.DiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.DiagramObjectFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.QueryBuilder1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QueryBuilder1.FieldListOptions.CollapseExpandButtonLocation = ActiveDatabaseSoftware.ActiveQueryBuilder.CollapseExpandButtonLocation.Left
        Me.QueryBuilder1.FieldListOptions.DefaultFieldListWidth = 250
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Color = System.Drawing.Color.LightBlue
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Visible = True
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Width = 40
        Me.QueryBuilder1.FieldListOptions.HideAsteriskItem = True
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.PKIcon = CType(resources.GetObject("resource.PKIcon"), System.Drawing.Image)
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.Width = 10
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Color = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.PKColor = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Width = 250
        Me.QueryBuilder1.FieldListOptions.SortType = ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListSortType.Name
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Color = System.Drawing.SystemColors.GrayText
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Margin = 3
        Me.QueryBuilder1.FlatBorders = True
        Me.QueryBuilder1.FocusedDiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.LinkOptions.CreateLinksByIdenticalFieldNames = True
        Me.QueryBuilder1.Location = New System.Drawing.Point(0, 0)
        Me.QueryBuilder1.MaxDiagramObjectHeight = 200
        Me.QueryBuilder1.MetadataProvider = Me.oledbMetadataProvider1
        Me.QueryBuilder1.MetadataTreeOptions.DatabaseImageIndex = 6
        Me.QueryBuilder1.MetadataTreeOptions.ImageList = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SchemaImageIndex = 5
        Me.QueryBuilder1.MetadataTreeOptions.SortingType = ActiveDatabaseSoftware.ActiveQueryBuilder.ObjectsSortingType.None
        Me.QueryBuilder1.MetadataTreeOptions.SynonymsNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SystemProceduresImageIndex = 2
        Me.QueryBuilder1.MetadataTreeOptions.SystemTablesImageIndex = 0
        Me.QueryBuilder1.MetadataTreeOptions.SystemViewsImageIndex = 1
        Me.QueryBuilder1.MetadataTreeOptions.TablesNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.TablesNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.TreeWidth = 200
        Me.QueryBuilder1.MetadataTreeOptions.UserProceduresImageIndex = 2
        Me.QueryBuilder1.MetadataTreeOptions.UserTablesImageIndex = 0
        Me.QueryBuilder1.MetadataTreeOptions.UserViewsImageIndex = 1
        Me.QueryBuilder1.MetadataTreeOptions.ViewsNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ViewsNodeText = Nothing
        Me.QueryBuilder1.Name = "QueryBuilder1"
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldImageIndex = 8
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldsImageIndex = 7
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldsNodeText = "Expressions"
        Me.QueryBuilder1.QueryStructureTreeOptions.FromImageIndex = 4
        Me.QueryBuilder1.QueryStructureTreeOptions.FromNodeText = "Objects"
        Me.QueryBuilder1.QueryStructureTreeOptions.FromObjImageIndex = 0
        Me.QueryBuilder1.QueryStructureTreeOptions.ImageList = Nothing
        Me.QueryBuilder1.QueryStructureTreeOptions.QueriesImageIndex = 3
        Me.QueryBuilder1.QueryStructureTreeOptions.TreeVisible = False
        Me.QueryBuilder1.QueryStructureTreeOptions.UnionsNodeText = "Unions"
        Me.QueryBuilder1.Size = New System.Drawing.Size(761, 328)
        Me.QueryBuilder1.SleepModeText = Nothing
        Me.QueryBuilder1.SnapSize = New System.Drawing.Size(5, 5)
        Me.QueryBuilder1.SyntaxProvider = Me.MssqlSyntaxProvider1
        Me.QueryBuilder1.TabIndex = 3
        Me.QueryBuilder1.TreeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        '
        'SplitContainerBottom
        '
        Me.SplitContainerBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerBottom.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerBottom.Name = "SplitContainerBottom"
        Me.SplitContainerBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerBottom.Panel1
        '
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.SyntaxEditorControl1)
        '
        'SplitContainerBottom.Panel2
        '
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.panelDashboard)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.uiBtnExportXMLQuery)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.uiBtnExportExcelQuery)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.GridEXResultsQuery)
        Me.SplitContainerBottom.Size = New System.Drawing.Size(761, 399)
        Me.SplitContainerBottom.SplitterDistance = 90
        Me.SplitContainerBottom.SplitterWidth = 10
        Me.SplitContainerBottom.TabIndex = 6
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.AcceptsTab = True
        Me.SyntaxEditorControl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SyntaxEditorControl1.CaseSensitive = False
        Me.SyntaxEditorControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SyntaxEditorControl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(0, 0)
        Me.SyntaxEditorControl1.Name = "SyntaxEditorControl1"
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(761, 90)
        Me.SyntaxEditorControl1.TabIndex = 5
        Me.SyntaxEditorControl1.Text = ""
        '
        'panelDashboard
        '
        Me.panelDashboard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelDashboard.BackColor = System.Drawing.SystemColors.ControlLight
        Me.panelDashboard.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelDashboard.Controls.Add(Me.GridEXDashboard)
        Me.panelDashboard.Controls.Add(Me.Panel4)
        Me.panelDashboard.Controls.Add(Me.Panel5)
        Me.panelDashboard.Controls.Add(Me.Panel3)
        Me.panelDashboard.Location = New System.Drawing.Point(44, 15)
        Me.panelDashboard.Name = "panelDashboard"
        Me.panelDashboard.Size = New System.Drawing.Size(652, 281)
        Me.panelDashboard.TabIndex = 19
        '
        'GridEXDashboard
        '
        Me.GridEXDashboard.AllowCardSizing = False
        Me.GridEXDashboard.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEXDashboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXDashboard.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridEXDashboard.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.GridEXDashboard.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridEXDashboard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXDashboard.GroupByBoxVisible = False
        Me.GridEXDashboard.Location = New System.Drawing.Point(0, 73)
        Me.GridEXDashboard.Name = "GridEXDashboard"
        Me.GridEXDashboard.RecordNavigator = True
        Me.GridEXDashboard.Size = New System.Drawing.Size(648, 171)
        Me.GridEXDashboard.TabIndex = 17
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 244)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(648, 33)
        Me.Panel4.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(516, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(122, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Math Options"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Display footer text"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(130, 7)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(580, 20)
        Me.TextBox2.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Info
        Me.Panel5.Controls.Add(Me.chkAutoReziseColumnsDashboard)
        Me.Panel5.Controls.Add(Me.uiBtnFiltersDashboard)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 33)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(648, 40)
        Me.Panel5.TabIndex = 16
        '
        'chkAutoReziseColumnsDashboard
        '
        Me.chkAutoReziseColumnsDashboard.AutoSize = True
        Me.chkAutoReziseColumnsDashboard.Location = New System.Drawing.Point(604, 12)
        Me.chkAutoReziseColumnsDashboard.Name = "chkAutoReziseColumnsDashboard"
        Me.chkAutoReziseColumnsDashboard.Size = New System.Drawing.Size(61, 17)
        Me.chkAutoReziseColumnsDashboard.TabIndex = 4
        Me.chkAutoReziseColumnsDashboard.Text = "Best Fit"
        Me.chkAutoReziseColumnsDashboard.UseVisualStyleBackColor = True
        '
        'uiBtnFiltersDashboard
        '
        Me.uiBtnFiltersDashboard.Location = New System.Drawing.Point(10, 8)
        Me.uiBtnFiltersDashboard.Name = "uiBtnFiltersDashboard"
        Me.uiBtnFiltersDashboard.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnFiltersDashboard.TabIndex = 4
        Me.uiBtnFiltersDashboard.Text = "Filters"
        Me.uiBtnFiltersDashboard.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.uiBtnDashDesigneColumns)
        Me.Panel3.Controls.Add(Me.CheckBox2)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(648, 33)
        Me.Panel3.TabIndex = 15
        '
        'uiBtnDashDesigneColumns
        '
        Me.uiBtnDashDesigneColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDashDesigneColumns.Location = New System.Drawing.Point(516, 5)
        Me.uiBtnDashDesigneColumns.Name = "uiBtnDashDesigneColumns"
        Me.uiBtnDashDesigneColumns.Size = New System.Drawing.Size(122, 23)
        Me.uiBtnDashDesigneColumns.TabIndex = 0
        Me.uiBtnDashDesigneColumns.Text = "Customize Columns"
        Me.uiBtnDashDesigneColumns.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(116, 17)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "Display header text"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(130, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(580, 20)
        Me.TextBox1.TabIndex = 0
        '
        'uiBtnExportXMLQuery
        '
        Me.uiBtnExportXMLQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnExportXMLQuery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnExportXMLQuery.Font = New System.Drawing.Font("MS Outlook", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnExportXMLQuery.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnExportXMLQuery.Name = "uiBtnExportXMLQuery"
        Me.uiBtnExportXMLQuery.Size = New System.Drawing.Size(761, 299)
        Me.uiBtnExportXMLQuery.TabIndex = 7
        Me.uiBtnExportXMLQuery.Text = "Export To XML"
        Me.uiBtnExportXMLQuery.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnExportXMLQuery.UseVisualStyleBackColor = True
        '
        'uiBtnExportExcelQuery
        '
        Me.uiBtnExportExcelQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnExportExcelQuery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnExportExcelQuery.Font = New System.Drawing.Font("MS Outlook", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnExportExcelQuery.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnExportExcelQuery.Name = "uiBtnExportExcelQuery"
        Me.uiBtnExportExcelQuery.Size = New System.Drawing.Size(761, 299)
        Me.uiBtnExportExcelQuery.TabIndex = 6
        Me.uiBtnExportExcelQuery.Text = "Export To Excel"
        Me.uiBtnExportExcelQuery.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnExportExcelQuery.UseVisualStyleBackColor = True
        '
        'GridEXResultsQuery
        '
        Me.GridEXResultsQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXResultsQuery.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXResultsQuery.GroupByBoxVisible = False
        Me.GridEXResultsQuery.Location = New System.Drawing.Point(0, 0)
        Me.GridEXResultsQuery.Name = "GridEXResultsQuery"
        Me.GridEXResultsQuery.RecordNavigator = True
        Me.GridEXResultsQuery.Size = New System.Drawing.Size(761, 299)
        Me.GridEXResultsQuery.TabIndex = 5
        '
        'plainTextSQLBuilder1
        '
        Me.plainTextSQLBuilder1.KeywordFormat = ActiveDatabaseSoftware.ActiveQueryBuilder.KeywordFormat.AsIs
        Me.plainTextSQLBuilder1.QueryBuilder = Me.QueryBuilder1
        '
        'oledbMetadataProvider1
        '
        Me.oledbMetadataProvider1.Connection = Nothing
        '
        'usrQueryBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlContainerFillQuery)
        Me.Name = "usrQueryBuilder"
        Me.Size = New System.Drawing.Size(761, 735)
        Me.pnlContainerFillQuery.Panel1.ResumeLayout(False)
        Me.pnlContainerFillQuery.Panel2.ResumeLayout(False)
        Me.pnlContainerFillQuery.ResumeLayout(False)
        Me.SplitContainerBottom.Panel1.ResumeLayout(False)
        Me.SplitContainerBottom.Panel2.ResumeLayout(False)
        Me.SplitContainerBottom.ResumeLayout(False)
        Me.panelDashboard.ResumeLayout(False)
        CType(Me.GridEXDashboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlContainerFillQuery As System.Windows.Forms.SplitContainer
    Private WithEvents QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
    Friend WithEvents SplitContainerBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents SyntaxEditorControl1 As Global.Gallanex.Common.Utilities.SyntaxRichTextBox
    Friend WithEvents uiBtnExportXMLQuery As System.Windows.Forms.Button
    Friend WithEvents uiBtnExportExcelQuery As System.Windows.Forms.Button
    Friend WithEvents GridEXResultsQuery As Janus.Windows.GridEX.GridEX
    Friend WithEvents panelDashboard As System.Windows.Forms.Panel
    Friend WithEvents GridEXDashboard As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkAutoReziseColumnsDashboard As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnFiltersDashboard As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnDashDesigneColumns As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents plainTextSQLBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.PlainTextSQLBuilder
    Friend WithEvents MssqlSyntaxProvider1 As ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider
    Private WithEvents oledbMetadataProvider1 As ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider
End Class
