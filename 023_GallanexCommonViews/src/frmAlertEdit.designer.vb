<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlertEdit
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
        Dim GridEx_Alerts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlertEdit))
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.GridEx_Alerts = New Janus.Windows.GridEX.GridEX
        Me.btnNew = New System.Windows.Forms.Button
        Me.brnEdit = New System.Windows.Forms.Button
        Me.bntDelete = New System.Windows.Forms.Button
        Me.uiBtnViewLog = New System.Windows.Forms.Button
        Me.UiBtnAutoRunNow = New System.Windows.Forms.Button
        Me.UiBtnViewCondition = New System.Windows.Forms.Button
        Me.bntSaveAs = New System.Windows.Forms.Button
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.GridEx_Alerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.bntSaveAs)
        Me.pnlBottonMaster.Controls.Add(Me.UiBtnViewCondition)
        Me.pnlBottonMaster.Controls.Add(Me.UiBtnAutoRunNow)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnViewLog)
        Me.pnlBottonMaster.Controls.Add(Me.bntDelete)
        Me.pnlBottonMaster.Controls.Add(Me.brnEdit)
        Me.pnlBottonMaster.Controls.Add(Me.btnNew)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 406)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(1084, 55)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(957, 10)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(115, 36)
        Me.uiBtnOK.TabIndex = 220
        Me.uiBtnOK.Text = "Close"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'GridEx_Alerts
        '
        Me.GridEx_Alerts.AllowCardSizing = False
        Me.GridEx_Alerts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEx_Alerts.ColumnAutoResize = True
        GridEx_Alerts_DesignTimeLayout.LayoutString = resources.GetString("GridEx_Alerts_DesignTimeLayout.LayoutString")
        Me.GridEx_Alerts.DesignTimeLayout = GridEx_Alerts_DesignTimeLayout
        Me.GridEx_Alerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEx_Alerts.EmptyRows = True
        Me.GridEx_Alerts.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridEx_Alerts.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.GridEx_Alerts.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridEx_Alerts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEx_Alerts.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEx_Alerts.GroupByBoxVisible = False
        Me.GridEx_Alerts.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEx_Alerts.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEx_Alerts.Location = New System.Drawing.Point(0, 55)
        Me.GridEx_Alerts.Name = "GridEx_Alerts"
        Me.GridEx_Alerts.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEx_Alerts.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridEx_Alerts.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEx_Alerts.SettingsKey = "ReportDesignerGridExExReports"
        Me.GridEx_Alerts.Size = New System.Drawing.Size(1084, 406)
        Me.GridEx_Alerts.TabIndex = 20
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnNew.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnNew.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNew.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(12, 10)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(115, 36)
        Me.btnNew.TabIndex = 222
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'brnEdit
        '
        Me.brnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.brnEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.brnEdit.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.brnEdit.Enabled = False
        Me.brnEdit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.brnEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.brnEdit.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.brnEdit.Location = New System.Drawing.Point(133, 10)
        Me.brnEdit.Name = "brnEdit"
        Me.brnEdit.Size = New System.Drawing.Size(115, 36)
        Me.brnEdit.TabIndex = 223
        Me.brnEdit.Text = "Modify"
        Me.brnEdit.UseVisualStyleBackColor = False
        '
        'bntDelete
        '
        Me.bntDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bntDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.bntDelete.Enabled = False
        Me.bntDelete.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bntDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntDelete.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bntDelete.Location = New System.Drawing.Point(254, 10)
        Me.bntDelete.Name = "bntDelete"
        Me.bntDelete.Size = New System.Drawing.Size(115, 36)
        Me.bntDelete.TabIndex = 224
        Me.bntDelete.Text = "Delete"
        Me.bntDelete.UseVisualStyleBackColor = False
        '
        'uiBtnViewLog
        '
        Me.uiBtnViewLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnViewLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnViewLog.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uiBtnViewLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnViewLog.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnViewLog.Location = New System.Drawing.Point(753, 10)
        Me.uiBtnViewLog.Name = "uiBtnViewLog"
        Me.uiBtnViewLog.Size = New System.Drawing.Size(115, 36)
        Me.uiBtnViewLog.TabIndex = 225
        Me.uiBtnViewLog.Text = "View Log"
        Me.uiBtnViewLog.UseVisualStyleBackColor = False
        '
        'UiBtnAutoRunNow
        '
        Me.UiBtnAutoRunNow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnAutoRunNow.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.UiBtnAutoRunNow.Location = New System.Drawing.Point(511, 10)
        Me.UiBtnAutoRunNow.Name = "UiBtnAutoRunNow"
        Me.UiBtnAutoRunNow.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnAutoRunNow.Size = New System.Drawing.Size(115, 36)
        Me.UiBtnAutoRunNow.TabIndex = 249
        Me.UiBtnAutoRunNow.Text = "Run Now"
        '
        'UiBtnViewCondition
        '
        Me.UiBtnViewCondition.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UiBtnViewCondition.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.UiBtnViewCondition.Location = New System.Drawing.Point(632, 10)
        Me.UiBtnViewCondition.Name = "UiBtnViewCondition"
        Me.UiBtnViewCondition.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnViewCondition.Size = New System.Drawing.Size(115, 36)
        Me.UiBtnViewCondition.TabIndex = 250
        Me.UiBtnViewCondition.Text = "View Task"
        '
        'bntSaveAs
        '
        Me.bntSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bntSaveAs.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.bntSaveAs.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bntSaveAs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntSaveAs.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bntSaveAs.Location = New System.Drawing.Point(375, 10)
        Me.bntSaveAs.Name = "bntSaveAs"
        Me.bntSaveAs.Size = New System.Drawing.Size(115, 36)
        Me.bntSaveAs.TabIndex = 251
        Me.bntSaveAs.Text = "Save As..."
        Me.bntSaveAs.UseVisualStyleBackColor = False
        '
        'frmAlertEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 461)
        Me.Controls.Add(Me.GridEx_Alerts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAlertEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alerts"
        Me.Controls.SetChildIndex(Me.GridEx_Alerts, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.GridEx_Alerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents GridEx_Alerts As Janus.Windows.GridEX.GridEX
    Friend WithEvents bntDelete As System.Windows.Forms.Button
    Friend WithEvents brnEdit As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents uiBtnViewLog As System.Windows.Forms.Button
    Friend WithEvents UiBtnAutoRunNow As System.Windows.Forms.Button
    Friend WithEvents UiBtnViewCondition As System.Windows.Forms.Button
    Friend WithEvents bntSaveAs As System.Windows.Forms.Button
End Class
