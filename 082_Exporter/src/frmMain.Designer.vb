<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripBtnExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnTest = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnBuyNow = New System.Windows.Forms.ToolStripButton()
        Me.lstParentTable = New System.Windows.Forms.CheckedListBox()
        Me.chkSystemTables = New System.Windows.Forms.CheckBox()
        Me.pnlLineTop = New System.Windows.Forms.Panel()
        Me.txtExportDirectory = New System.Windows.Forms.TextBox()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnExportTo = New System.Windows.Forms.Button()
        Me.btnExportNow = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOpenPadFile = New System.Windows.Forms.Button()
        Me.chkRollUpNotes = New System.Windows.Forms.CheckBox()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlFileType = New System.Windows.Forms.Panel()
        Me.chkConvertToASCII = New System.Windows.Forms.CheckBox()
        Me.chkRemovePicts = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radCSV = New System.Windows.Forms.RadioButton()
        Me.radXML = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlDateRange = New System.Windows.Forms.Panel()
        Me.dtstartDate = New System.Windows.Forms.DateTimePicker()
        Me.radDateAll = New System.Windows.Forms.RadioButton()
        Me.radDateRange = New System.Windows.Forms.RadioButton()
        Me.btnFinished = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblDemoMode = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlFileType.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlDateRange.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 584)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(814, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(103, 17)
        Me.ToolStripStatusLabel1.Text = "No database open"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripBtnExit, Me.ToolStripBtnClose, Me.ToolStripBtnTest, Me.ToolStripBtnHelp, Me.ToolStripBtnBuyNow})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(814, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripBtnExit
        '
        Me.ToolStripBtnExit.Image = CType(resources.GetObject("ToolStripBtnExit.Image"), System.Drawing.Image)
        Me.ToolStripBtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnExit.Name = "ToolStripBtnExit"
        Me.ToolStripBtnExit.Size = New System.Drawing.Size(109, 36)
        Me.ToolStripBtnExit.Text = "Exit Exporter"
        '
        'ToolStripBtnClose
        '
        Me.ToolStripBtnClose.Enabled = False
        Me.ToolStripBtnClose.Image = CType(resources.GetObject("ToolStripBtnClose.Image"), System.Drawing.Image)
        Me.ToolStripBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnClose.Name = "ToolStripBtnClose"
        Me.ToolStripBtnClose.Size = New System.Drawing.Size(123, 36)
        Me.ToolStripBtnClose.Text = "Close Database"
        '
        'ToolStripBtnTest
        '
        Me.ToolStripBtnTest.Enabled = False
        Me.ToolStripBtnTest.Image = CType(resources.GetObject("ToolStripBtnTest.Image"), System.Drawing.Image)
        Me.ToolStripBtnTest.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnTest.Name = "ToolStripBtnTest"
        Me.ToolStripBtnTest.Size = New System.Drawing.Size(87, 36)
        Me.ToolStripBtnTest.Text = "Run Test"
        '
        'ToolStripBtnHelp
        '
        Me.ToolStripBtnHelp.Image = CType(resources.GetObject("ToolStripBtnHelp.Image"), System.Drawing.Image)
        Me.ToolStripBtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnHelp.Name = "ToolStripBtnHelp"
        Me.ToolStripBtnHelp.Size = New System.Drawing.Size(108, 36)
        Me.ToolStripBtnHelp.Text = "Open About"
        '
        'ToolStripBtnBuyNow
        '
        Me.ToolStripBtnBuyNow.Image = CType(resources.GetObject("ToolStripBtnBuyNow.Image"), System.Drawing.Image)
        Me.ToolStripBtnBuyNow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnBuyNow.Name = "ToolStripBtnBuyNow"
        Me.ToolStripBtnBuyNow.Size = New System.Drawing.Size(91, 36)
        Me.ToolStripBtnBuyNow.Text = "Buy Now"
        '
        'lstParentTable
        '
        Me.lstParentTable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstParentTable.CheckOnClick = True
        Me.lstParentTable.ColumnWidth = 200
        Me.lstParentTable.Enabled = False
        Me.lstParentTable.FormattingEnabled = True
        Me.lstParentTable.Location = New System.Drawing.Point(20, 74)
        Me.lstParentTable.MultiColumn = True
        Me.lstParentTable.Name = "lstParentTable"
        Me.lstParentTable.Size = New System.Drawing.Size(745, 212)
        Me.lstParentTable.TabIndex = 4
        '
        'chkSystemTables
        '
        Me.chkSystemTables.AutoSize = True
        Me.chkSystemTables.Enabled = False
        Me.chkSystemTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSystemTables.Location = New System.Drawing.Point(562, 23)
        Me.chkSystemTables.Name = "chkSystemTables"
        Me.chkSystemTables.Size = New System.Drawing.Size(192, 17)
        Me.chkSystemTables.TabIndex = 3
        Me.chkSystemTables.Text = "Show secondary and system tables"
        Me.chkSystemTables.UseVisualStyleBackColor = True
        '
        'pnlLineTop
        '
        Me.pnlLineTop.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.pnlLineTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLineTop.Location = New System.Drawing.Point(0, 39)
        Me.pnlLineTop.Name = "pnlLineTop"
        Me.pnlLineTop.Size = New System.Drawing.Size(814, 1)
        Me.pnlLineTop.TabIndex = 8
        '
        'txtExportDirectory
        '
        Me.txtExportDirectory.BackColor = System.Drawing.Color.Gainsboro
        Me.txtExportDirectory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExportDirectory.Location = New System.Drawing.Point(286, 68)
        Me.txtExportDirectory.Multiline = True
        Me.txtExportDirectory.Name = "txtExportDirectory"
        Me.txtExportDirectory.ReadOnly = True
        Me.txtExportDirectory.Size = New System.Drawing.Size(469, 23)
        Me.txtExportDirectory.TabIndex = 10
        Me.txtExportDirectory.TabStop = False
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Enabled = False
        Me.btnSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectAll.Location = New System.Drawing.Point(338, 19)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(100, 43)
        Me.btnSelectAll.TabIndex = 1
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnExportTo
        '
        Me.btnExportTo.Enabled = False
        Me.btnExportTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportTo.Image = CType(resources.GetObject("btnExportTo.Image"), System.Drawing.Image)
        Me.btnExportTo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportTo.Location = New System.Drawing.Point(20, 20)
        Me.btnExportTo.Name = "btnExportTo"
        Me.btnExportTo.Size = New System.Drawing.Size(250, 42)
        Me.btnExportTo.TabIndex = 5
        Me.btnExportTo.Text = "2. Select desitation"
        Me.btnExportTo.UseVisualStyleBackColor = True
        '
        'btnExportNow
        '
        Me.btnExportNow.Enabled = False
        Me.btnExportNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportNow.Image = CType(resources.GetObject("btnExportNow.Image"), System.Drawing.Image)
        Me.btnExportNow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportNow.Location = New System.Drawing.Point(20, 15)
        Me.btnExportNow.Name = "btnExportNow"
        Me.btnExportNow.Size = New System.Drawing.Size(250, 42)
        Me.btnExportNow.TabIndex = 7
        Me.btnExportNow.Text = "3. Export data now"
        Me.btnExportNow.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.Panel1)
        Me.pnlMain.Controls.Add(Me.Panel2)
        Me.pnlMain.Controls.Add(Me.Panel3)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(814, 544)
        Me.pnlMain.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnOpenPadFile)
        Me.Panel1.Controls.Add(Me.chkSystemTables)
        Me.Panel1.Controls.Add(Me.lstParentTable)
        Me.Panel1.Controls.Add(Me.chkRollUpNotes)
        Me.Panel1.Controls.Add(Me.btnSelectAll)
        Me.Panel1.Controls.Add(Me.btnSelectNone)
        Me.Panel1.Location = New System.Drawing.Point(13, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(786, 305)
        Me.Panel1.TabIndex = 22
        '
        'btnOpenPadFile
        '
        Me.btnOpenPadFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenPadFile.Image = CType(resources.GetObject("btnOpenPadFile.Image"), System.Drawing.Image)
        Me.btnOpenPadFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenPadFile.Location = New System.Drawing.Point(20, 20)
        Me.btnOpenPadFile.Name = "btnOpenPadFile"
        Me.btnOpenPadFile.Size = New System.Drawing.Size(250, 42)
        Me.btnOpenPadFile.TabIndex = 0
        Me.btnOpenPadFile.Text = "1. Open Database"
        Me.btnOpenPadFile.UseVisualStyleBackColor = True
        '
        'chkRollUpNotes
        '
        Me.chkRollUpNotes.AutoSize = True
        Me.chkRollUpNotes.Enabled = False
        Me.chkRollUpNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRollUpNotes.Location = New System.Drawing.Point(562, 45)
        Me.chkRollUpNotes.Name = "chkRollUpNotes"
        Me.chkRollUpNotes.Size = New System.Drawing.Size(193, 17)
        Me.chkRollUpNotes.TabIndex = 18
        Me.chkRollUpNotes.Text = "Roll up notes into a contact column"
        Me.chkRollUpNotes.UseVisualStyleBackColor = True
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Enabled = False
        Me.btnSelectNone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectNone.Location = New System.Drawing.Point(444, 19)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(100, 43)
        Me.btnSelectNone.TabIndex = 2
        Me.btnSelectNone.Text = "Select None"
        Me.btnSelectNone.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnExportTo)
        Me.Panel2.Controls.Add(Me.txtExportDirectory)
        Me.Panel2.Controls.Add(Me.pnlFileType)
        Me.Panel2.Location = New System.Drawing.Point(13, 337)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(786, 104)
        Me.Panel2.TabIndex = 21
        '
        'pnlFileType
        '
        Me.pnlFileType.Controls.Add(Me.chkConvertToASCII)
        Me.pnlFileType.Controls.Add(Me.chkRemovePicts)
        Me.pnlFileType.Controls.Add(Me.Label1)
        Me.pnlFileType.Controls.Add(Me.radCSV)
        Me.pnlFileType.Controls.Add(Me.radXML)
        Me.pnlFileType.Enabled = False
        Me.pnlFileType.Location = New System.Drawing.Point(286, 10)
        Me.pnlFileType.Name = "pnlFileType"
        Me.pnlFileType.Size = New System.Drawing.Size(499, 54)
        Me.pnlFileType.TabIndex = 6
        '
        'chkConvertToASCII
        '
        Me.chkConvertToASCII.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkConvertToASCII.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertToASCII.Location = New System.Drawing.Point(145, 33)
        Me.chkConvertToASCII.Name = "chkConvertToASCII"
        Me.chkConvertToASCII.Size = New System.Drawing.Size(344, 20)
        Me.chkConvertToASCII.TabIndex = 19
        Me.chkConvertToASCII.Text = "Convert RTF and HTML to ASCII"
        Me.chkConvertToASCII.UseVisualStyleBackColor = True
        '
        'chkRemovePicts
        '
        Me.chkRemovePicts.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRemovePicts.Checked = True
        Me.chkRemovePicts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemovePicts.Enabled = False
        Me.chkRemovePicts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemovePicts.Location = New System.Drawing.Point(144, 2)
        Me.chkRemovePicts.Name = "chkRemovePicts"
        Me.chkRemovePicts.Size = New System.Drawing.Size(335, 30)
        Me.chkRemovePicts.TabIndex = 18
        Me.chkRemovePicts.Text = "Remove images and embedded objects from the notes fields. Reduces memory requireme" & _
    "nts and not always supported in CVS file."
        Me.chkRemovePicts.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "File Type:"
        '
        'radCSV
        '
        Me.radCSV.AutoSize = True
        Me.radCSV.Checked = True
        Me.radCSV.Location = New System.Drawing.Point(57, 5)
        Me.radCSV.Name = "radCSV"
        Me.radCSV.Size = New System.Drawing.Size(46, 17)
        Me.radCSV.TabIndex = 2
        Me.radCSV.TabStop = True
        Me.radCSV.Text = "CVS"
        Me.radCSV.UseVisualStyleBackColor = True
        '
        'radXML
        '
        Me.radXML.AutoSize = True
        Me.radXML.Location = New System.Drawing.Point(57, 32)
        Me.radXML.Name = "radXML"
        Me.radXML.Size = New System.Drawing.Size(47, 17)
        Me.radXML.TabIndex = 1
        Me.radXML.Text = "XML"
        Me.radXML.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.btnExportNow)
        Me.Panel3.Controls.Add(Me.pnlDateRange)
        Me.Panel3.Controls.Add(Me.btnFinished)
        Me.Panel3.Location = New System.Drawing.Point(13, 454)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(785, 73)
        Me.Panel3.TabIndex = 20
        '
        'pnlDateRange
        '
        Me.pnlDateRange.Controls.Add(Me.dtstartDate)
        Me.pnlDateRange.Controls.Add(Me.radDateAll)
        Me.pnlDateRange.Controls.Add(Me.radDateRange)
        Me.pnlDateRange.Enabled = False
        Me.pnlDateRange.Location = New System.Drawing.Point(283, 12)
        Me.pnlDateRange.Name = "pnlDateRange"
        Me.pnlDateRange.Size = New System.Drawing.Size(278, 49)
        Me.pnlDateRange.TabIndex = 19
        '
        'dtstartDate
        '
        Me.dtstartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtstartDate.Location = New System.Drawing.Point(165, 25)
        Me.dtstartDate.Name = "dtstartDate"
        Me.dtstartDate.Size = New System.Drawing.Size(102, 20)
        Me.dtstartDate.TabIndex = 3
        '
        'radDateAll
        '
        Me.radDateAll.AutoSize = True
        Me.radDateAll.Checked = True
        Me.radDateAll.Location = New System.Drawing.Point(9, 6)
        Me.radDateAll.Name = "radDateAll"
        Me.radDateAll.Size = New System.Drawing.Size(106, 17)
        Me.radDateAll.TabIndex = 2
        Me.radDateAll.TabStop = True
        Me.radDateAll.Text = "Export all records"
        Me.radDateAll.UseVisualStyleBackColor = True
        '
        'radDateRange
        '
        Me.radDateRange.AutoSize = True
        Me.radDateRange.Location = New System.Drawing.Point(9, 26)
        Me.radDateRange.Name = "radDateRange"
        Me.radDateRange.Size = New System.Drawing.Size(150, 17)
        Me.radDateRange.TabIndex = 1
        Me.radDateRange.Text = "Only records created after:"
        Me.radDateRange.UseVisualStyleBackColor = True
        '
        'btnFinished
        '
        Me.btnFinished.Enabled = False
        Me.btnFinished.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFinished.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinished.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinished.ImageKey = "Diag_CheckeredFlag.bmp"
        Me.btnFinished.ImageList = Me.ImageList1
        Me.btnFinished.Location = New System.Drawing.Point(714, 18)
        Me.btnFinished.Name = "btnFinished"
        Me.btnFinished.Size = New System.Drawing.Size(41, 42)
        Me.btnFinished.TabIndex = 16
        Me.btnFinished.UseVisualStyleBackColor = True
        Me.btnFinished.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Diag_CheckeredFlag.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Diag_Failed.png")
        Me.ImageList1.Images.SetKeyName(2, "Diag_FlagGreen.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Diag_SQL.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Diag_SQLStatment.bmp")
        '
        'lblDemoMode
        '
        Me.lblDemoMode.AutoSize = True
        Me.lblDemoMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemoMode.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDemoMode.Location = New System.Drawing.Point(681, 585)
        Me.lblDemoMode.Name = "lblDemoMode"
        Me.lblDemoMode.Size = New System.Drawing.Size(105, 20)
        Me.lblDemoMode.TabIndex = 17
        Me.lblDemoMode.Text = "Demo Mode"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(814, 606)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlLineTop)
        Me.Controls.Add(Me.lblDemoMode)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exporter for ACT!"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlFileType.ResumeLayout(False)
        Me.pnlFileType.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.pnlDateRange.ResumeLayout(False)
        Me.pnlDateRange.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lstParentTable As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkSystemTables As System.Windows.Forms.CheckBox
    Friend WithEvents pnlLineTop As System.Windows.Forms.Panel
    Friend WithEvents ToolStripBtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtExportDirectory As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripBtnExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnExportTo As System.Windows.Forms.Button
    Friend WithEvents btnExportNow As System.Windows.Forms.Button
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents btnOpenPadFile As System.Windows.Forms.Button
    Friend WithEvents ToolStripBtnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlFileType As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radCSV As System.Windows.Forms.RadioButton
    Friend WithEvents radXML As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripBtnTest As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFinished As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblDemoMode As System.Windows.Forms.Label
    Friend WithEvents ToolStripBtnBuyNow As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkRemovePicts As System.Windows.Forms.CheckBox
    Friend WithEvents chkRollUpNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkConvertToASCII As System.Windows.Forms.CheckBox
    Friend WithEvents dtstartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlDateRange As System.Windows.Forms.Panel
    Friend WithEvents radDateAll As System.Windows.Forms.RadioButton
    Friend WithEvents radDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
