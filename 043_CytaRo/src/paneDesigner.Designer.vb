<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class paneDesigner
    Inherits AddinExpress.WD.ADXWordTaskPane

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(paneDesigner))
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnAddField = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnLogin = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstTables = New System.Windows.Forms.ListBox
        Me.chbAddLabels = New System.Windows.Forms.CheckBox
        Me.chbShowColumnNames = New System.Windows.Forms.CheckBox
        Me.txtdbName = New System.Windows.Forms.TextBox
        Me.listBoxFields = New System.Windows.Forms.ListBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnOpenDatabase = New System.Windows.Forms.Button
        Me.btnAddBlock = New System.Windows.Forms.Button
        Me.btnAddTable = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(192, 64, 0)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(12, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(268, 51)
        Me.Label4.TabIndex = 179
        Me.Label4.Text = "Place a field in any part of the document. Values will be merged from the currently selected record."
        '
        'btnAddField
        '
        Me.btnAddField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddField.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddField.ImageKey = "tb_wd_Fill_field.png"
        Me.btnAddField.ImageList = Me.ImageList1
        Me.btnAddField.Location = New System.Drawing.Point(189, 7)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnAddField.Size = New System.Drawing.Size(84, 30)
        Me.btnAddField.TabIndex = 177
        Me.btnAddField.Text = "Add Field"
        Me.btnAddField.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddField.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.DarkRed
        Me.ImageList1.Images.SetKeyName(0, "information.png")
        Me.ImageList1.Images.SetKeyName(1, "tb_ViewList.png")
        Me.ImageList1.Images.SetKeyName(2, "tb_wd_Fill_Block.png")
        Me.ImageList1.Images.SetKeyName(3, "tb_wd_Fill_field.png")
        Me.ImageList1.Images.SetKeyName(4, "tb_SidePanelLeft.png")
        Me.ImageList1.Images.SetKeyName(5, "folder.png")
        '
        'btnLogin
        '
        Me.btnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogin.Location = New System.Drawing.Point(249, 17)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(24, 20)
        Me.btnLogin.TabIndex = 176
        Me.btnLogin.Text = "..."
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(12, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 175
        Me.Label1.Text = "Select Database:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(12, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 14)
        Me.Label2.TabIndex = 173
        Me.Label2.Text = "Select Table:"
        '
        'lstTables
        '
        Me.lstTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTables.FormattingEnabled = True
        Me.lstTables.IntegralHeight = False
        Me.lstTables.Location = New System.Drawing.Point(8, 24)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(265, 93)
        Me.lstTables.Sorted = True
        Me.lstTables.TabIndex = 172
        '
        'chbAddLabels
        '
        Me.chbAddLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbAddLabels.AutoSize = True
        Me.chbAddLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chbAddLabels.Location = New System.Drawing.Point(15, 68)
        Me.chbAddLabels.Name = "chbAddLabels"
        Me.chbAddLabels.Size = New System.Drawing.Size(79, 17)
        Me.chbAddLabels.TabIndex = 171
        Me.chbAddLabels.Text = "Add Labels"
        Me.chbAddLabels.UseVisualStyleBackColor = True
        '
        'chbShowColumnNames
        '
        Me.chbShowColumnNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbShowColumnNames.AutoSize = True
        Me.chbShowColumnNames.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chbShowColumnNames.Location = New System.Drawing.Point(15, 45)
        Me.chbShowColumnNames.Name = "chbShowColumnNames"
        Me.chbShowColumnNames.Size = New System.Drawing.Size(151, 17)
        Me.chbShowColumnNames.TabIndex = 170
        Me.chbShowColumnNames.Text = "Show SQL Column Names"
        Me.chbShowColumnNames.UseVisualStyleBackColor = True
        '
        'txtdbName
        '
        Me.txtdbName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtdbName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtdbName.Location = New System.Drawing.Point(12, 17)
        Me.txtdbName.Name = "txtdbName"
        Me.txtdbName.ReadOnly = True
        Me.txtdbName.Size = New System.Drawing.Size(231, 20)
        Me.txtdbName.TabIndex = 169
        '
        'listBoxFields
        '
        Me.listBoxFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listBoxFields.FormattingEnabled = True
        Me.listBoxFields.IntegralHeight = False
        Me.listBoxFields.Location = New System.Drawing.Point(8, 43)
        Me.listBoxFields.Name = "listBoxFields"
        Me.listBoxFields.Size = New System.Drawing.Size(265, 286)
        Me.listBoxFields.Sorted = True
        Me.listBoxFields.TabIndex = 168
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnOpenDatabase)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddBlock)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddTable)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddField)
        Me.SplitContainer1.Panel1.Controls.Add(Me.listBoxFields)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstTables)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Size = New System.Drawing.Size(284, 456)
        Me.SplitContainer1.SplitterDistance = 329
        Me.SplitContainer1.TabIndex = 181
        '
        'btnOpenDatabase
        '
        Me.btnOpenDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenDatabase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenDatabase.ImageKey = "folder.png"
        Me.btnOpenDatabase.ImageList = Me.ImageList1
        Me.btnOpenDatabase.Location = New System.Drawing.Point(7, 7)
        Me.btnOpenDatabase.Name = "btnOpenDatabase"
        Me.btnOpenDatabase.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnOpenDatabase.Size = New System.Drawing.Size(266, 30)
        Me.btnOpenDatabase.TabIndex = 183
        Me.btnOpenDatabase.Text = "Open Database"
        Me.btnOpenDatabase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOpenDatabase.UseVisualStyleBackColor = True
        Me.btnOpenDatabase.Visible = False
        '
        'btnAddBlock
        '
        Me.btnAddBlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddBlock.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddBlock.ImageKey = "tb_wd_Fill_Block.png"
        Me.btnAddBlock.ImageList = Me.ImageList1
        Me.btnAddBlock.Location = New System.Drawing.Point(97, 7)
        Me.btnAddBlock.Name = "btnAddBlock"
        Me.btnAddBlock.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnAddBlock.Size = New System.Drawing.Size(84, 30)
        Me.btnAddBlock.TabIndex = 182
        Me.btnAddBlock.Text = "Add Block"
        Me.btnAddBlock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddBlock.UseVisualStyleBackColor = True
        '
        'btnAddTable
        '
        Me.btnAddTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTable.ImageKey = "tb_ViewList.png"
        Me.btnAddTable.ImageList = Me.ImageList1
        Me.btnAddTable.Location = New System.Drawing.Point(6, 7)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnAddTable.Size = New System.Drawing.Size(84, 30)
        Me.btnAddTable.TabIndex = 181
        Me.btnAddTable.Text = "Add Table"
        Me.btnAddTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddTable.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtdbName)
        Me.Panel1.Controls.Add(Me.chbShowColumnNames)
        Me.Panel1.Controls.Add(Me.chbAddLabels)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnLogin)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 456)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 144)
        Me.Panel1.TabIndex = 182
        '
        'paneDesigner
        '
        Me.ClientSize = New System.Drawing.Size(284, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "paneDesigner"
        Me.Text = "Template Designer"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstTables As System.Windows.Forms.ListBox
    Friend WithEvents chbAddLabels As System.Windows.Forms.CheckBox
    Friend WithEvents chbShowColumnNames As System.Windows.Forms.CheckBox
    Friend WithEvents txtdbName As System.Windows.Forms.TextBox
    Friend WithEvents listBoxFields As System.Windows.Forms.ListBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAddTable As System.Windows.Forms.Button
    Friend WithEvents btnAddBlock As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnOpenDatabase As System.Windows.Forms.Button
End Class
