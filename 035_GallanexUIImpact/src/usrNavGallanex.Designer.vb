<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrNavGallanex
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrNavGallanex))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlTopSearch = New System.Windows.Forms.Panel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.cboLookupTables = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ImageListNavSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.cboTableFields = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnLookupGo = New DevExpress.XtraEditors.DropDownButton()
        Me.cboLookupText = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cboACTViews = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlTopSearch.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.cboLookupTables.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboACTViews.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 132)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Size = New System.Drawing.Size(236, 511)
        Me.SplitContainer1.SplitterDistance = 272
        Me.SplitContainer1.TabIndex = 0
        '
        'pnlTopSearch
        '
        Me.pnlTopSearch.BackColor = System.Drawing.Color.FromArgb(245, 245, 255)
        Me.pnlTopSearch.Controls.Add(Me.SplitContainer2)
        Me.pnlTopSearch.Controls.Add(Me.Panel2)
        Me.pnlTopSearch.Controls.Add(Me.btnLookupGo)
        Me.pnlTopSearch.Controls.Add(Me.cboLookupText)
        Me.pnlTopSearch.Controls.Add(Me.Label2)
        Me.pnlTopSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopSearch.Location = New System.Drawing.Point(0, 31)
        Me.pnlTopSearch.Name = "pnlTopSearch"
        Me.pnlTopSearch.Size = New System.Drawing.Size(236, 101)
        Me.pnlTopSearch.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(9, 19)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.cboLookupTables)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.cboTableFields)
        Me.SplitContainer2.Size = New System.Drawing.Size(220, 22)
        Me.SplitContainer2.SplitterDistance = 89
        Me.SplitContainer2.SplitterWidth = 6
        Me.SplitContainer2.TabIndex = 220
        '
        'cboLookupTables
        '
        Me.cboLookupTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLookupTables.Location = New System.Drawing.Point(0, 0)
        Me.cboLookupTables.Name = "cboLookupTables"
        Me.cboLookupTables.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboLookupTables.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLookupTables.Properties.PopupFormSize = New System.Drawing.Size(125, 0)
        Me.cboLookupTables.Properties.SmallImages = Me.ImageListNavSmall
        Me.cboLookupTables.Size = New System.Drawing.Size(89, 18)
        Me.cboLookupTables.TabIndex = 217
        '
        'ImageListNavSmall
        '
        Me.ImageListNavSmall.ImageStream = CType(resources.GetObject("ImageListNavSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNavSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNavSmall.Images.SetKeyName(0, "Nav_calendar.png")
        Me.ImageListNavSmall.Images.SetKeyName(1, "Nav_Company.png")
        Me.ImageListNavSmall.Images.SetKeyName(2, "Nav_Contact.png")
        Me.ImageListNavSmall.Images.SetKeyName(3, "Nav_Dashboard.png")
        Me.ImageListNavSmall.Images.SetKeyName(4, "Nav_group.png")
        Me.ImageListNavSmall.Images.SetKeyName(5, "Nav_Opportunity.png")
        Me.ImageListNavSmall.Images.SetKeyName(6, "Nav_report.png")
        Me.ImageListNavSmall.Images.SetKeyName(7, "Nav_search.png")
        Me.ImageListNavSmall.Images.SetKeyName(8, "Nav_Tasks.png")
        Me.ImageListNavSmall.Images.SetKeyName(9, "Nav_ViewCustom.png")
        '
        'cboTableFields
        '
        Me.cboTableFields.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTableFields.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTableFields.BackColor = System.Drawing.Color.White
        Me.cboTableFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboTableFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTableFields.DropDownWidth = 200
        Me.cboTableFields.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboTableFields.FormattingEnabled = True
        Me.cboTableFields.Location = New System.Drawing.Point(0, 0)
        Me.cboTableFields.Name = "cboTableFields"
        Me.cboTableFields.Size = New System.Drawing.Size(125, 21)
        Me.cboTableFields.TabIndex = 218
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(236, 1)
        Me.Panel2.TabIndex = 219
        '
        'btnLookupGo
        '
        Me.btnLookupGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLookupGo.ImageIndex = 0
        Me.btnLookupGo.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnLookupGo.Location = New System.Drawing.Point(174, 65)
        Me.btnLookupGo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnLookupGo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnLookupGo.Name = "btnLookupGo"
        Me.btnLookupGo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnLookupGo.Size = New System.Drawing.Size(59, 21)
        Me.btnLookupGo.TabIndex = 215
        Me.btnLookupGo.Text = "Go"
        '
        'cboLookupText
        '
        Me.cboLookupText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLookupText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLookupText.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLookupText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboLookupText.FormattingEnabled = True
        Me.cboLookupText.Location = New System.Drawing.Point(9, 65)
        Me.cboLookupText.Name = "cboLookupText"
        Me.cboLookupText.Size = New System.Drawing.Size(161, 21)
        Me.cboLookupText.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contains:"
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNav.Images.SetKeyName(0, "Nav_calendar.png")
        Me.ImageListNav.Images.SetKeyName(1, "Nav_Company.png")
        Me.ImageListNav.Images.SetKeyName(2, "Nav_Contact.png")
        Me.ImageListNav.Images.SetKeyName(3, "Nav_Dashboard.png")
        Me.ImageListNav.Images.SetKeyName(4, "Nav_group.png")
        Me.ImageListNav.Images.SetKeyName(5, "Nav_Opportunity.png")
        Me.ImageListNav.Images.SetKeyName(6, "Nav_report.png")
        Me.ImageListNav.Images.SetKeyName(7, "Nav_search.png")
        Me.ImageListNav.Images.SetKeyName(8, "Nav_Tasks.png")
        Me.ImageListNav.Images.SetKeyName(9, "Nav_ViewCustom.png")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.cboACTViews)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(236, 31)
        Me.Panel1.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 1)
        Me.Panel3.TabIndex = 220
        '
        'cboACTViews
        '
        Me.cboACTViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboACTViews.Location = New System.Drawing.Point(0, 0)
        Me.cboACTViews.Name = "cboACTViews"
        Me.cboACTViews.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(245, 245, 255)
        Me.cboACTViews.Properties.Appearance.BackColor2 = System.Drawing.Color.FromArgb(230, 230, 230)
        Me.cboACTViews.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboACTViews.Properties.Appearance.Options.UseBackColor = True
        Me.cboACTViews.Properties.Appearance.Options.UseFont = True
        Me.cboACTViews.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboACTViews.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboACTViews.Properties.PopupSizeable = True
        Me.cboACTViews.Size = New System.Drawing.Size(236, 30)
        Me.cboACTViews.TabIndex = 139
        '
        'usrNavGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnlTopSearch)
        Me.Controls.Add(Me.Panel1)
        Me.MinimumSize = New System.Drawing.Size(150, 0)
        Me.Name = "usrNavGallanex"
        Me.Size = New System.Drawing.Size(236, 643)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlTopSearch.ResumeLayout(False)
        Me.pnlTopSearch.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.cboLookupTables.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.cboACTViews.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlTopSearch As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboACTViews As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents cboLookupText As System.Windows.Forms.ComboBox
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
    Friend WithEvents btnLookupGo As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents cboLookupTables As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents ImageListNavSmall As System.Windows.Forms.ImageList
    Friend WithEvents cboTableFields As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
End Class
