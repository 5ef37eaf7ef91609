<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrFilterPanel
    Inherits Global.Gallanex.Common.Reporting.CustomControls.TableInfoControlCustom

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrFilterPanel))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelFilter = New System.Windows.Forms.Panel()
        Me.lblQueryString = New System.Windows.Forms.Label()
        Me.GridEX = New Janus.Windows.GridEX.GridEX()
        Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.uiBttnUpdate = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnClearCirteria = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnView = New Janus.Windows.EditControls.UIButton()
        Me.cboParentFilter = New System.Windows.Forms.ComboBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.uiBtnFields = New Janus.Windows.EditControls.UIButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblTableName = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelFilter.SuspendLayout()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 81)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(646, 1)
        Me.Panel1.TabIndex = 1
        '
        'PanelFilter
        '
        Me.PanelFilter.BackColor = System.Drawing.Color.Transparent
        Me.PanelFilter.Controls.Add(Me.lblQueryString)
        Me.PanelFilter.Controls.Add(Me.GridEX)
        Me.PanelFilter.Controls.Add(Me.FilterEditor1)
        Me.PanelFilter.Controls.Add(Me.Panel5)
        Me.PanelFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFilter.Location = New System.Drawing.Point(108, 0)
        Me.PanelFilter.Name = "PanelFilter"
        Me.PanelFilter.Size = New System.Drawing.Size(538, 81)
        Me.PanelFilter.TabIndex = 22
        '
        'lblQueryString
        '
        Me.lblQueryString.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQueryString.BackColor = System.Drawing.SystemColors.Info
        Me.lblQueryString.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQueryString.Location = New System.Drawing.Point(0, 6)
        Me.lblQueryString.Name = "lblQueryString"
        Me.lblQueryString.Size = New System.Drawing.Size(353, 41)
        Me.lblQueryString.TabIndex = 25
        Me.lblQueryString.Text = "Label to display the hard coded query string"
        Me.lblQueryString.Visible = False
        '
        'GridEX
        '
        Me.GridEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX.Location = New System.Drawing.Point(219, 6)
        Me.GridEX.Name = "GridEX"
        Me.GridEX.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridEX.SettingsKey = "GridExReports"
        Me.GridEX.Size = New System.Drawing.Size(228, 37)
        Me.GridEX.TabIndex = 23
        Me.GridEX.Visible = False
        '
        'FilterEditor1
        '
        Me.FilterEditor1.AllowFilterByFieldValue = True
        Me.FilterEditor1.AllowNegateRootCondition = True
        Me.FilterEditor1.AutomaticHeightResize = True
        Me.FilterEditor1.BackColor = System.Drawing.SystemColors.Info
        Me.FilterEditor1.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><EmptyConditionText>C" & _
    "lick here to add print parameters</EmptyConditionText></LocalizableData>"
        Me.FilterEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.FilterEditor1.Location = New System.Drawing.Point(0, 0)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(0, 0)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.Custom
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Auto
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(538, 49)
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.uiBttnUpdate)
        Me.Panel5.Controls.Add(Me.uiBtnClearCirteria)
        Me.Panel5.Controls.Add(Me.uiBtnView)
        Me.Panel5.Controls.Add(Me.cboParentFilter)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.uiBtnFields)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 49)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(538, 32)
        Me.Panel5.TabIndex = 25
        '
        'uiBttnUpdate
        '
        Me.uiBttnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBttnUpdate.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBttnUpdate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBttnUpdate.ImageIndex = 0
        Me.uiBttnUpdate.ImageList = Me.ImageList1
        Me.uiBttnUpdate.Location = New System.Drawing.Point(52, -1)
        Me.uiBttnUpdate.Name = "uiBttnUpdate"
        Me.uiBttnUpdate.Size = New System.Drawing.Size(138, 29)
        Me.uiBttnUpdate.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBttnUpdate.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBttnUpdate.TabIndex = 35
        Me.uiBttnUpdate.Text = "Refresh Report"
        '
        'uiBtnClearCirteria
        '
        Me.uiBtnClearCirteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClearCirteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClearCirteria.ImageIndex = 1
        Me.uiBtnClearCirteria.ImageList = Me.ImageList1
        Me.uiBtnClearCirteria.Location = New System.Drawing.Point(198, -1)
        Me.uiBtnClearCirteria.Name = "uiBtnClearCirteria"
        Me.uiBtnClearCirteria.Size = New System.Drawing.Size(138, 29)
        Me.uiBtnClearCirteria.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnClearCirteria.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnClearCirteria.TabIndex = 34
        Me.uiBtnClearCirteria.Text = "Remove Criteria"
        '
        'uiBtnView
        '
        Me.uiBtnView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnView.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.uiBtnView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnView.ImageIndex = 2
        Me.uiBtnView.ImageList = Me.ImageList1
        Me.uiBtnView.Location = New System.Drawing.Point(345, -1)
        Me.uiBtnView.Name = "uiBtnView"
        Me.uiBtnView.Size = New System.Drawing.Size(138, 29)
        Me.uiBtnView.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnView.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnView.TabIndex = 31
        Me.uiBtnView.Text = "Export Data"
        '
        'cboParentFilter
        '
        Me.cboParentFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentFilter.FormattingEnabled = True
        Me.cboParentFilter.Items.AddRange(New Object() {"All Parents", "Parents with shildren", "Parents with out children"})
        Me.cboParentFilter.Location = New System.Drawing.Point(420, 8)
        Me.cboParentFilter.Name = "cboParentFilter"
        Me.cboParentFilter.Size = New System.Drawing.Size(68, 21)
        Me.cboParentFilter.TabIndex = 33
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(537, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 32)
        Me.Panel6.TabIndex = 23
        '
        'uiBtnFields
        '
        Me.uiBtnFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFields.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFields.Location = New System.Drawing.Point(471, 7)
        Me.uiBtnFields.Name = "uiBtnFields"
        Me.uiBtnFields.Size = New System.Drawing.Size(63, 25)
        Me.uiBtnFields.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnFields.StateStyles.HotFormatStyle.ForeColor = System.Drawing.Color.DarkBlue
        Me.uiBtnFields.TabIndex = 32
        Me.uiBtnFields.Text = "Display All Fields"
        Me.uiBtnFields.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.lblTableName)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(108, 81)
        Me.Panel2.TabIndex = 23
        '
        'lblTableName
        '
        Me.lblTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableName.Location = New System.Drawing.Point(7, 14)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(98, 55)
        Me.lblTableName.TabIndex = 24
        Me.lblTableName.Text = "lblTableName"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(107, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1, 81)
        Me.Panel3.TabIndex = 23
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tb_RefreshGreen.png")
        Me.ImageList1.Images.SetKeyName(1, "tb_filter.png")
        Me.ImageList1.Images.SetKeyName(2, "tb_Export.png")
        '
        'usrFilterPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.Controls.Add(Me.PanelFilter)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "usrFilterPanel"
        Me.Size = New System.Drawing.Size(646, 82)
        Me.PanelFilter.ResumeLayout(False)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelFilter As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents FilterEditor1 As Janus.Windows.FilterEditor.FilterEditor
    Friend WithEvents uiBtnView As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnFields As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cboParentFilter As System.Windows.Forms.ComboBox
    Private WithEvents GridEX As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblQueryString As System.Windows.Forms.Label
    Friend WithEvents uiBtnClearCirteria As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBttnUpdate As Janus.Windows.EditControls.UIButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
