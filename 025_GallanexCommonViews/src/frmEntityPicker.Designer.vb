<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntityPicker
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.uiBtnOK = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
        Me.uiBtnCancel = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.uiBtnAddAll = New System.Windows.Forms.Button
        Me.uiBtnAdd = New System.Windows.Forms.Button
        Me.uibtnShowQuery = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
        Me.uibtnShowPanels = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
        Me.ubBtnUnAttach = New Gallanex.Common.Classes.CustomControls.ButtonGallanex
        Me.uiBtnRemoveAll = New System.Windows.Forms.Button
        Me.uiBtnRemove = New System.Windows.Forms.Button
        Me.chkRememberFilters = New System.Windows.Forms.CheckBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GridEXSelected = New Janus.Windows.GridEX.GridEX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSelectFrom = New System.Windows.Forms.ComboBox
        Me.pnlBottom.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.GridEXSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.ACTisRemovable = "True"
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BorderColor = System.Drawing.Color.Black
        Me.uiBtnOK.BorderWidth = 1
        Me.uiBtnOK.ButtonText = "&OK"
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(193, 14)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 3
        Me.uiBtnOK.Text = "&OK"
        Me.uiBtnOK.Tooltip = ""
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.ACTisRemovable = "True"
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BorderColor = System.Drawing.Color.Black
        Me.uiBtnCancel.BorderWidth = 1
        Me.uiBtnCancel.ButtonText = "Cancel"
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(298, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 4
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.Tooltip = ""
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.SplitContainer2)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 405)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(812, 63)
        Me.pnlBottom.TabIndex = 5
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer2.Panel1.Controls.Add(Me.uiBtnAddAll)
        Me.SplitContainer2.Panel1.Controls.Add(Me.uiBtnAdd)
        Me.SplitContainer2.Panel1.Controls.Add(Me.uibtnShowQuery)
        Me.SplitContainer2.Panel1.Controls.Add(Me.uibtnShowPanels)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ubBtnUnAttach)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer2.Panel2.Controls.Add(Me.uiBtnRemoveAll)
        Me.SplitContainer2.Panel2.Controls.Add(Me.uiBtnRemove)
        Me.SplitContainer2.Panel2.Controls.Add(Me.uiBtnCancel)
        Me.SplitContainer2.Panel2.Controls.Add(Me.uiBtnOK)
        Me.SplitContainer2.Size = New System.Drawing.Size(812, 63)
        Me.SplitContainer2.SplitterDistance = 400
        Me.SplitContainer2.TabIndex = 180
        '
        'uiBtnAddAll
        '
        Me.uiBtnAddAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddAll.Location = New System.Drawing.Point(326, 14)
        Me.uiBtnAddAll.Name = "uiBtnAddAll"
        Me.uiBtnAddAll.Size = New System.Drawing.Size(72, 30)
        Me.uiBtnAddAll.TabIndex = 12
        Me.uiBtnAddAll.Text = "Add ->"
        Me.uiBtnAddAll.UseVisualStyleBackColor = True
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(251, 14)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(72, 30)
        Me.uiBtnAdd.TabIndex = 11
        Me.uiBtnAdd.Text = "Add All -->"
        Me.uiBtnAdd.UseVisualStyleBackColor = True
        '
        'uibtnShowQuery
        '
        Me.uibtnShowQuery.ACTisRemovable = "True"
        Me.uibtnShowQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uibtnShowQuery.BorderColor = System.Drawing.Color.Black
        Me.uibtnShowQuery.BorderWidth = 1
        Me.uibtnShowQuery.ButtonText = "Show Query"
        Me.uibtnShowQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnShowQuery.Location = New System.Drawing.Point(103, 14)
        Me.uibtnShowQuery.Name = "uibtnShowQuery"
        Me.uibtnShowQuery.Size = New System.Drawing.Size(87, 30)
        Me.uibtnShowQuery.TabIndex = 7
        Me.uibtnShowQuery.Text = "Show Query"
        Me.uibtnShowQuery.Tooltip = ""
        Me.uibtnShowQuery.UseVisualStyleBackColor = True
        '
        'uibtnShowPanels
        '
        Me.uibtnShowPanels.ACTisRemovable = "True"
        Me.uibtnShowPanels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uibtnShowPanels.BorderColor = System.Drawing.Color.Black
        Me.uibtnShowPanels.BorderWidth = 1
        Me.uibtnShowPanels.ButtonText = "Show Panels"
        Me.uibtnShowPanels.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnShowPanels.Location = New System.Drawing.Point(10, 14)
        Me.uibtnShowPanels.Name = "uibtnShowPanels"
        Me.uibtnShowPanels.Size = New System.Drawing.Size(87, 30)
        Me.uibtnShowPanels.TabIndex = 6
        Me.uibtnShowPanels.Text = "Show Panels"
        Me.uibtnShowPanels.Tooltip = ""
        Me.uibtnShowPanels.UseVisualStyleBackColor = True
        '
        'ubBtnUnAttach
        '
        Me.ubBtnUnAttach.ACTisRemovable = "True"
        Me.ubBtnUnAttach.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ubBtnUnAttach.BorderColor = System.Drawing.Color.Black
        Me.ubBtnUnAttach.BorderWidth = 1
        Me.ubBtnUnAttach.ButtonText = "Unattch"
        Me.ubBtnUnAttach.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.ubBtnUnAttach.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ubBtnUnAttach.Location = New System.Drawing.Point(412, 50)
        Me.ubBtnUnAttach.Name = "ubBtnUnAttach"
        Me.ubBtnUnAttach.Size = New System.Drawing.Size(87, 30)
        Me.ubBtnUnAttach.TabIndex = 5
        Me.ubBtnUnAttach.Text = "Unattach"
        Me.ubBtnUnAttach.Tooltip = ""
        Me.ubBtnUnAttach.UseVisualStyleBackColor = True
        Me.ubBtnUnAttach.Visible = False
        '
        'uiBtnRemoveAll
        '
        Me.uiBtnRemoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemoveAll.Location = New System.Drawing.Point(78, 14)
        Me.uiBtnRemoveAll.Name = "uiBtnRemoveAll"
        Me.uiBtnRemoveAll.Size = New System.Drawing.Size(73, 30)
        Me.uiBtnRemoveAll.TabIndex = 14
        Me.uiBtnRemoveAll.Text = "<-- All"
        Me.uiBtnRemoveAll.UseVisualStyleBackColor = True
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(2, 14)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(73, 30)
        Me.uiBtnRemove.TabIndex = 13
        Me.uiBtnRemove.Text = "< - Remove"
        Me.uiBtnRemove.UseVisualStyleBackColor = True
        '
        'chkRememberFilters
        '
        Me.chkRememberFilters.AutoSize = True
        Me.chkRememberFilters.Location = New System.Drawing.Point(275, 14)
        Me.chkRememberFilters.Name = "chkRememberFilters"
        Me.chkRememberFilters.Size = New System.Drawing.Size(109, 17)
        Me.chkRememberFilters.TabIndex = 13
        Me.chkRememberFilters.Text = "Remember Filters"
        Me.chkRememberFilters.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 46)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GridEXSelected)
        Me.SplitContainer1.Size = New System.Drawing.Size(812, 359)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 13
        '
        'GridEXSelected
        '
        Me.GridEXSelected.AllowCardSizing = False
        Me.GridEXSelected.AllowColumnDrag = False
        Me.GridEXSelected.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXSelected.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXSelected.ColumnAutoResize = True
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Key>Smart List</Key><Caption>Smart List</Caption><G" & _
            "roupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEXSelected.DesignTimeLayout = GridEXLayout1
        Me.GridEXSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXSelected.EmptyRows = True
        Me.GridEXSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXSelected.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXSelected.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXSelected.GroupByBoxVisible = False
        Me.GridEXSelected.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXSelected.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEXSelected.Location = New System.Drawing.Point(0, 0)
        Me.GridEXSelected.Name = "GridEXSelected"
        Me.GridEXSelected.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.System
        Me.GridEXSelected.Size = New System.Drawing.Size(408, 359)
        Me.GridEXSelected.TabIndex = 8
        Me.GridEXSelected.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEX1
        '
        Me.GridEX1.AllowCardSizing = False
        Me.GridEX1.AllowColumnDrag = False
        Me.GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.ColumnAutoResize = True
        GridEXLayout2.LayoutString = "<GridEXLayoutData><RootTable><Key>Smart List</Key><Caption>Smart List</Caption><G" & _
            "roupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEX1.DesignTimeLayout = GridEXLayout2
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.EmptyRows = True
        Me.GridEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX1.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Hide
        Me.GridEX1.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX1.Location = New System.Drawing.Point(0, 0)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.System
        Me.GridEX1.Size = New System.Drawing.Size(495, 481)
        Me.GridEX1.TabIndex = 8
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.chkRememberFilters)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cboSelectFrom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(812, 46)
        Me.Panel1.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select from :"
        '
        'cboSelectFrom
        '
        Me.cboSelectFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectFrom.FormattingEnabled = True
        Me.cboSelectFrom.Items.AddRange(New Object() {"All Contacts", "Current Lookup"})
        Me.cboSelectFrom.Location = New System.Drawing.Point(84, 12)
        Me.cboSelectFrom.Name = "cboSelectFrom"
        Me.cboSelectFrom.Size = New System.Drawing.Size(162, 21)
        Me.cboSelectFrom.TabIndex = 0
        '
        'frmEntityPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(812, 468)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntityPicker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entity Picker"
        Me.pnlBottom.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.GridEXSelected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnCancel As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridEXSelected As Janus.Windows.GridEX.GridEX
    Friend WithEvents uibtnShowQuery As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uibtnShowPanels As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents ubBtnUnAttach As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents uiBtnAddAll As System.Windows.Forms.Button
    Friend WithEvents uiBtnAdd As System.Windows.Forms.Button
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
    Friend WithEvents chkRememberFilters As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSelectFrom As System.Windows.Forms.ComboBox
End Class
