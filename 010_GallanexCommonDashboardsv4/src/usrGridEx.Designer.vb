Imports Gallanex.Common.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridEx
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
        Dim GridEX_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridEx))
        Me.uiBtnChartOpenDesign = New System.Windows.Forms.Button
        Me.GridEX = New Janus.Windows.GridEX.GridEX
        Me.oDSEntityItems = New System.Data.DataSet
        Me.EntityItems = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.ChildItems = New System.Data.DataTable
        Me.DataColumn4 = New System.Data.DataColumn
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDSEntityItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EntityItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChildItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnChartOpenDesign
        '
        Me.uiBtnChartOpenDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnChartOpenDesign.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.uiBtnChartOpenDesign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnChartOpenDesign.Location = New System.Drawing.Point(402, 1)
        Me.uiBtnChartOpenDesign.Name = "uiBtnChartOpenDesign"
        Me.uiBtnChartOpenDesign.Size = New System.Drawing.Size(58, 31)
        Me.uiBtnChartOpenDesign.TabIndex = 31
        Me.uiBtnChartOpenDesign.Text = "Design"
        Me.uiBtnChartOpenDesign.UseVisualStyleBackColor = True
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEX.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX.AutomaticSort = False
        Me.GridEX.BackColor = System.Drawing.Color.White
        Me.GridEX.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEX.ColumnAutoResize = True
        GridEX_DesignTimeLayout.LayoutString = resources.GetString("GridEX_DesignTimeLayout.LayoutString")
        Me.GridEX.DesignTimeLayout = GridEX_DesignTimeLayout
        Me.GridEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextControl
        Me.GridEX.FilterRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX.GroupByBoxVisible = False
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutInactiveGroup
        Me.GridEX.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX.Location = New System.Drawing.Point(0, 0)
        Me.GridEX.Name = "GridEX"
        Me.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX.Size = New System.Drawing.Size(462, 237)
        Me.GridEX.TabIndex = 32
        Me.GridEX.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'oDSEntityItems
        '
        Me.oDSEntityItems.DataSetName = "oDSEntityItems"
        Me.oDSEntityItems.Locale = New System.Globalization.CultureInfo("en-US")
        Me.oDSEntityItems.Tables.AddRange(New System.Data.DataTable() {Me.EntityItems, Me.ChildItems})
        '
        'EntityItems
        '
        Me.EntityItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
        Me.EntityItems.TableName = "EntityItems"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ID"
        Me.DataColumn1.DataType = GetType(System.Guid)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "RecordManagerID"
        Me.DataColumn2.DataType = GetType(System.Guid)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ACTSubEntityItem"
        Me.DataColumn3.DataType = GetType(Object)
        '
        'ChildItems
        '
        Me.ChildItems.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn4})
        Me.ChildItems.TableName = "ChildItems"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ChildID"
        '
        'usrGridEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiBtnChartOpenDesign)
        Me.Controls.Add(Me.GridEX)
        Me.Name = "usrGridEx"
        Me.Size = New System.Drawing.Size(462, 237)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDSEntityItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EntityItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChildItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnChartOpenDesign As System.Windows.Forms.Button
    Public WithEvents GridEX As Janus.Windows.GridEX.GridEX
    Public WithEvents oDSEntityItems As System.Data.DataSet
    Friend WithEvents EntityItems As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents ChildItems As System.Data.DataTable
    Friend WithEvents DataColumn4 As System.Data.DataColumn

End Class
