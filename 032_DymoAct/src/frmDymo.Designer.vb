<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDymo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents cboTray As System.Windows.Forms.ComboBox
    Friend WithEvents cboLabelPrinters As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDymo))
        Me.btnClose = New System.Windows.Forms.Button
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnPrint = New System.Windows.Forms.Button
        Me.cboTray = New System.Windows.Forms.ComboBox
        Me.cboLabelPrinters = New System.Windows.Forms.ComboBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.cbolabels = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnMap = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnPreferences = New System.Windows.Forms.Button
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lstContacts = New System.Windows.Forms.ListBox
        Me.label6 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtNoteHistory = New System.Windows.Forms.TextBox
        Me.lblHistoryDetails = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(548, 523)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(130, 40)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'openFileDialog1
        '
        Me.openFileDialog1.DefaultExt = "lwl"
        Me.openFileDialog1.Filter = "DYMO Label File (*.lwl)|*.lwl"
        Me.openFileDialog1.Title = "Open DYMO Label File"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.Location = New System.Drawing.Point(407, 523)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(130, 40)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "Print Label"
        '
        'cboTray
        '
        Me.cboTray.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTray.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTray.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTray.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboTray.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.cboTray.Items.AddRange(New Object() {"Left Tray", "Right Tray", "Auto Switch"})
        Me.cboTray.Location = New System.Drawing.Point(556, 449)
        Me.cboTray.Name = "cboTray"
        Me.cboTray.Size = New System.Drawing.Size(116, 28)
        Me.cboTray.TabIndex = 8
        '
        'cboLabelPrinters
        '
        Me.cboLabelPrinters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLabelPrinters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboLabelPrinters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLabelPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabelPrinters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLabelPrinters.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLabelPrinters.Location = New System.Drawing.Point(11, 449)
        Me.cboLabelPrinters.Name = "cboLabelPrinters"
        Me.cboLabelPrinters.Size = New System.Drawing.Size(492, 28)
        Me.cboLabelPrinters.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(10, 80)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(20, 20, 10, 10)
        Me.PictureBox1.Size = New System.Drawing.Size(663, 309)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(487, 9)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(182, 22)
        Me.lblVersion.TabIndex = 36
        Me.lblVersion.Text = "lblVersion"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbolabels
        '
        Me.cbolabels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbolabels.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbolabels.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbolabels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbolabels.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbolabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbolabels.FormattingEnabled = True
        Me.cbolabels.Location = New System.Drawing.Point(11, 36)
        Me.cbolabels.Name = "cbolabels"
        Me.cbolabels.Size = New System.Drawing.Size(354, 24)
        Me.cbolabels.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(10, 35)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(356, 26)
        Me.TextBox1.TabIndex = 48
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(9, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 17)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "Label"
        '
        'btnMap
        '
        Me.btnMap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMap.BackColor = System.Drawing.Color.White
        Me.btnMap.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMap.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnMap.Location = New System.Drawing.Point(487, 35)
        Me.btnMap.Name = "btnMap"
        Me.btnMap.Size = New System.Drawing.Size(93, 26)
        Me.btnMap.TabIndex = 5
        Me.btnMap.Text = "Build Map"
        Me.btnMap.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnEdit.Location = New System.Drawing.Point(390, 35)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(98, 26)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit Label"
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'btnPreferences
        '
        Me.btnPreferences.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreferences.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreferences.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreferences.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnPreferences.Location = New System.Drawing.Point(579, 35)
        Me.btnPreferences.Name = "btnPreferences"
        Me.btnPreferences.Size = New System.Drawing.Size(94, 26)
        Me.btnPreferences.TabIndex = 6
        Me.btnPreferences.Text = "Options"
        Me.btnPreferences.UseVisualStyleBackColor = False
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnBrowse.Location = New System.Drawing.Point(365, 35)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(26, 26)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'lstContacts
        '
        Me.lstContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstContacts.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstContacts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstContacts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstContacts.FormattingEnabled = True
        Me.lstContacts.ItemHeight = 16
        Me.lstContacts.Location = New System.Drawing.Point(10, 497)
        Me.lstContacts.Name = "lstContacts"
        Me.lstContacts.Size = New System.Drawing.Size(364, 66)
        Me.lstContacts.TabIndex = 9
        Me.lstContacts.Visible = False
        '
        'label6
        '
        Me.label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.label6.Location = New System.Drawing.Point(510, 451)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(40, 20)
        Me.label6.TabIndex = 55
        Me.label6.Text = "Tray:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(10, 448)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(663, 30)
        Me.Panel1.TabIndex = 56
        '
        'txtNoteHistory
        '
        Me.txtNoteHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNoteHistory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNoteHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNoteHistory.Location = New System.Drawing.Point(119, 404)
        Me.txtNoteHistory.Multiline = True
        Me.txtNoteHistory.Name = "txtNoteHistory"
        Me.txtNoteHistory.Size = New System.Drawing.Size(551, 22)
        Me.txtNoteHistory.TabIndex = 58
        '
        'lblHistoryDetails
        '
        Me.lblHistoryDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHistoryDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoryDetails.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblHistoryDetails.Location = New System.Drawing.Point(12, 407)
        Me.lblHistoryDetails.Name = "lblHistoryDetails"
        Me.lblHistoryDetails.Size = New System.Drawing.Size(101, 16)
        Me.lblHistoryDetails.TabIndex = 59
        Me.lblHistoryDetails.Text = "History Details:"
        '
        'frmDymo
        '
        Me.AcceptButton = Me.btnPrint
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(690, 575)
        Me.Controls.Add(Me.lblHistoryDetails)
        Me.Controls.Add(Me.txtNoteHistory)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.cboTray)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.cboLabelPrinters)
        Me.Controls.Add(Me.lstContacts)
        Me.Controls.Add(Me.btnMap)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnPreferences)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbolabels)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDymo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT DYMO"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cbolabels As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents btnMap As System.Windows.Forms.Button
    Private WithEvents btnEdit As System.Windows.Forms.Button
    Private WithEvents btnPreferences As System.Windows.Forms.Button
    Private WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lstContacts As System.Windows.Forms.ListBox
    Private WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents txtNoteHistory As System.Windows.Forms.TextBox
    Private WithEvents lblHistoryDetails As System.Windows.Forms.Label
End Class
