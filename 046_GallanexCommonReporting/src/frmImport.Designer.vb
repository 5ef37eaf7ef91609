Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Tab
Imports System.ComponentModel
Imports Janus.Windows.GridEX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Dim GridExReports_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.GridExReports = New Janus.Windows.GridEX.GridEX()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkByCategory = New System.Windows.Forms.CheckBox()
        Me.cboInstalledType = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlFill.SuspendLayout()
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(813, 22)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 33)
        Me.btnOK.TabIndex = 119
        Me.btnOK.Text = "Install"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.GridExReports)
        Me.pnlFill.Controls.Add(Me.Panel2)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Size = New System.Drawing.Size(1065, 587)
        Me.pnlFill.TabIndex = 132
        '
        'GridExReports
        '
        Me.GridExReports.AllowCardSizing = False
        Me.GridExReports.AllowColumnDrag = False
        Me.GridExReports.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExReports.ColumnAutoResize = True
        GridExReports_DesignTimeLayout.LayoutString = resources.GetString("GridExReports_DesignTimeLayout.LayoutString")
        Me.GridExReports.DesignTimeLayout = GridExReports_DesignTimeLayout
        Me.GridExReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridExReports.EmptyRows = True
        Me.GridExReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridExReports.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridExReports.GroupByBoxVisible = False
        Me.GridExReports.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridExReports.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridExReports.Location = New System.Drawing.Point(0, 89)
        Me.GridExReports.Name = "GridExReports"
        Me.GridExReports.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridExReports.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridExReports.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
        Me.GridExReports.SettingsKey = "GridExReports"
        Me.GridExReports.Size = New System.Drawing.Size(1065, 498)
        Me.GridExReports.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkByCategory)
        Me.Panel2.Controls.Add(Me.cboInstalledType)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1065, 89)
        Me.Panel2.TabIndex = 132
        '
        'chkByCategory
        '
        Me.chkByCategory.AutoSize = True
        Me.chkByCategory.Checked = True
        Me.chkByCategory.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkByCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkByCategory.Location = New System.Drawing.Point(778, 49)
        Me.chkByCategory.Name = "chkByCategory"
        Me.chkByCategory.Size = New System.Drawing.Size(183, 20)
        Me.chkByCategory.TabIndex = 121
        Me.chkByCategory.Text = "Group reports by category"
        Me.chkByCategory.UseVisualStyleBackColor = True
        '
        'cboInstalledType
        '
        Me.cboInstalledType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInstalledType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInstalledType.FormattingEnabled = True
        Me.cboInstalledType.Items.AddRange(New Object() {"Show only reports not installed.", "Show all reports so I can re-install."})
        Me.cboInstalledType.Location = New System.Drawing.Point(778, 19)
        Me.cboInstalledType.Name = "cboInstalledType"
        Me.cboInstalledType.Size = New System.Drawing.Size(264, 24)
        Me.cboInstalledType.TabIndex = 123
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(20, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 50)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(84, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select the report you want to install."
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(936, 22)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 33)
        Me.btnCancel.TabIndex = 120
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 587)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1065, 68)
        Me.Panel1.TabIndex = 131
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1065, 655)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.Text = "Select reports to install"
        Me.pnlFill.ResumeLayout(False)
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents GridExReports As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkByCategory As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cboInstalledType As System.Windows.Forms.ComboBox
End Class
