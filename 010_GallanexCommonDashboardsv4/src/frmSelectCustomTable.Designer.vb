<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCustomTable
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectCustomTable))
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.lstCustomTables = New System.Windows.Forms.ListBox
        Me.pnlChart = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.chkShowToolbar = New System.Windows.Forms.CheckBox
        Me.chkShowQuery = New System.Windows.Forms.CheckBox
        Me.chkShowPanels = New System.Windows.Forms.CheckBox
        Me.chkShowTotalRow = New System.Windows.Forms.CheckBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.radTable = New System.Windows.Forms.RadioButton
        Me.radPivot = New System.Windows.Forms.RadioButton
        Me.radChart = New System.Windows.Forms.RadioButton
        Me.pnlChart.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.Color.White
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnOK.ImageIndex = 1
        Me.uiBtnOK.Location = New System.Drawing.Point(483, 14)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 35)
        Me.uiBtnOK.TabIndex = 165
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.White
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.uiBtnCancel.ImageIndex = 1
        Me.uiBtnCancel.Location = New System.Drawing.Point(603, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 35)
        Me.uiBtnCancel.TabIndex = 166
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'lstCustomTables
        '
        Me.lstCustomTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lstCustomTables.FormattingEnabled = True
        Me.lstCustomTables.ItemHeight = 16
        Me.lstCustomTables.Location = New System.Drawing.Point(12, 12)
        Me.lstCustomTables.Name = "lstCustomTables"
        Me.lstCustomTables.Size = New System.Drawing.Size(325, 340)
        Me.lstCustomTables.TabIndex = 167
        '
        'pnlChart
        '
        Me.pnlChart.BackColor = System.Drawing.Color.White
        Me.pnlChart.Controls.Add(Me.chkShowToolbar)
        Me.pnlChart.Controls.Add(Me.chkShowQuery)
        Me.pnlChart.Controls.Add(Me.chkShowPanels)
        Me.pnlChart.Controls.Add(Me.chkShowTotalRow)
        Me.pnlChart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlChart.Location = New System.Drawing.Point(361, 256)
        Me.pnlChart.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlChart.Name = "pnlChart"
        Me.pnlChart.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlChart.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.pnlChart.PanelShowHelp = False
        Me.pnlChart.PanelShowVideo = False
        Me.pnlChart.PanelTitle = "Show Options"
        Me.pnlChart.PanelTooltip = "Use this button to open the help video"
        Me.pnlChart.Size = New System.Drawing.Size(328, 96)
        Me.pnlChart.TabIndex = 168
        '
        'chkShowToolbar
        '
        Me.chkShowToolbar.AutoSize = True
        Me.chkShowToolbar.BackColor = System.Drawing.Color.Transparent
        Me.chkShowToolbar.Location = New System.Drawing.Point(34, 44)
        Me.chkShowToolbar.Name = "chkShowToolbar"
        Me.chkShowToolbar.Size = New System.Drawing.Size(68, 19)
        Me.chkShowToolbar.TabIndex = 14
        Me.chkShowToolbar.Text = "Toolbar"
        Me.chkShowToolbar.UseVisualStyleBackColor = False
        '
        'chkShowQuery
        '
        Me.chkShowQuery.AutoSize = True
        Me.chkShowQuery.BackColor = System.Drawing.Color.Transparent
        Me.chkShowQuery.Location = New System.Drawing.Point(188, 44)
        Me.chkShowQuery.Name = "chkShowQuery"
        Me.chkShowQuery.Size = New System.Drawing.Size(100, 19)
        Me.chkShowQuery.TabIndex = 12
        Me.chkShowQuery.Text = "Query Builder"
        Me.chkShowQuery.UseVisualStyleBackColor = False
        '
        'chkShowPanels
        '
        Me.chkShowPanels.AutoSize = True
        Me.chkShowPanels.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPanels.Location = New System.Drawing.Point(34, 66)
        Me.chkShowPanels.Name = "chkShowPanels"
        Me.chkShowPanels.Size = New System.Drawing.Size(94, 19)
        Me.chkShowPanels.TabIndex = 10
        Me.chkShowPanels.Text = "Filter Panels"
        Me.chkShowPanels.UseVisualStyleBackColor = False
        '
        'chkShowTotalRow
        '
        Me.chkShowTotalRow.AutoSize = True
        Me.chkShowTotalRow.BackColor = System.Drawing.Color.Transparent
        Me.chkShowTotalRow.Location = New System.Drawing.Point(188, 66)
        Me.chkShowTotalRow.Name = "chkShowTotalRow"
        Me.chkShowTotalRow.Size = New System.Drawing.Size(81, 19)
        Me.chkShowTotalRow.TabIndex = 21
        Me.chkShowTotalRow.Text = "Total Row"
        Me.chkShowTotalRow.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "PanelFilters.jpg")
        Me.ImageList1.Images.SetKeyName(1, "PanelQuery.jpg")
        Me.ImageList1.Images.SetKeyName(2, "PanelToolbar.jpg")
        Me.ImageList1.Images.SetKeyName(3, "PanelChart.jpg")
        Me.ImageList1.Images.SetKeyName(4, "PanelList.jpg")
        Me.ImageList1.Images.SetKeyName(5, "PanelTotalRow.jpg")
        Me.ImageList1.Images.SetKeyName(6, "Gallanex.UI.Toolkit_Navigation.ico")
        Me.ImageList1.Images.SetKeyName(7, "Dashboatrd_Table.ico")
        Me.ImageList1.Images.SetKeyName(8, "Dashboatrd_PivotTable.ico")
        Me.ImageList1.Images.SetKeyName(9, "Dashboatrd_Chart.ico")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 370)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(715, 61)
        Me.Panel1.TabIndex = 180
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(285, 16)
        Me.Label3.TabIndex = 167
        Me.Label3.Text = "Select a custom table to use on this dashboard"
        '
        'Label1
        '
        Me.Label1.ImageKey = "Dashboatrd_Chart.ico"
        Me.Label1.ImageList = Me.ImageList1
        Me.Label1.Location = New System.Drawing.Point(96, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.ImageKey = "Dashboatrd_Table.ico"
        Me.Label2.ImageList = Me.ImageList1
        Me.Label2.Location = New System.Drawing.Point(96, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 32)
        Me.Label2.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.ImageKey = "Dashboatrd_PivotTable.ico"
        Me.Label7.ImageList = Me.ImageList1
        Me.Label7.Location = New System.Drawing.Point(96, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 32)
        Me.Label7.TabIndex = 24
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.radTable)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.radPivot)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.radChart)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(361, 12)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://www.vendor-help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Dashboard Type"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(328, 225)
        Me.UsrPanelUrlGallanex1.TabIndex = 170
        '
        'radTable
        '
        Me.radTable.AutoSize = True
        Me.radTable.Location = New System.Drawing.Point(141, 121)
        Me.radTable.Name = "radTable"
        Me.radTable.Size = New System.Drawing.Size(73, 19)
        Me.radTable.TabIndex = 4
        Me.radTable.Text = "List View"
        Me.radTable.UseVisualStyleBackColor = True
        '
        'radPivot
        '
        Me.radPivot.AutoSize = True
        Me.radPivot.Location = New System.Drawing.Point(141, 176)
        Me.radPivot.Name = "radPivot"
        Me.radPivot.Size = New System.Drawing.Size(85, 19)
        Me.radPivot.TabIndex = 3
        Me.radPivot.Text = "Pivot Table"
        Me.radPivot.UseVisualStyleBackColor = True
        '
        'radChart
        '
        Me.radChart.AutoSize = True
        Me.radChart.Checked = True
        Me.radChart.Location = New System.Drawing.Point(141, 66)
        Me.radChart.Name = "radChart"
        Me.radChart.Size = New System.Drawing.Size(54, 19)
        Me.radChart.TabIndex = 2
        Me.radChart.TabStop = True
        Me.radChart.Text = "Chart"
        Me.radChart.UseVisualStyleBackColor = True
        '
        'frmSelectCustomTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 431)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlChart)
        Me.Controls.Add(Me.lstCustomTables)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectCustomTable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Custom Table"
        Me.TopMost = True
        Me.pnlChart.ResumeLayout(False)
        Me.pnlChart.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents lstCustomTables As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlChart As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents chkShowTotalRow As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowQuery As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowPanels As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowToolbar As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents radTable As RadioButton
    Friend WithEvents radPivot As RadioButton
    Friend WithEvents radChart As RadioButton
    Friend WithEvents Label3 As Label
End Class
