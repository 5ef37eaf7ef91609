<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectOpportunities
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
        Me.components = New System.ComponentModel.Container()
        Dim GridEX_Selected_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Avaliable_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectOpportunities))
        Me.GridEX_Selected = New Janus.Windows.GridEX.GridEX()
        Me.GridEX_Avaliable = New Janus.Windows.GridEX.GridEX()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.lblAvailable = New System.Windows.Forms.Label()
        Me.uichkAllFields = New Gallanex.Common.Classes.CustomControls.CheckBoxGallanex()
        Me.uiBtnOK = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.uiBtnCancel = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.uiBtnremoveAll = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.uiBtnAddGroups = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.uiBtnAddAll = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        Me.uiBtnRemove = New Gallanex.Common.Classes.CustomControls.ButtonGallanex()
        CType(Me.GridEX_Selected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_Avaliable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEX_Selected
        '
        Me.GridEX_Selected.AllowCardSizing = False
        Me.GridEX_Selected.AllowColumnDrag = False
        Me.GridEX_Selected.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_Selected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX_Selected.ColumnAutoResize = True
        GridEX_Selected_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Key>Smart List</Key><Caption>Smart List</Caption><Gr" & _
            "oupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEX_Selected.DesignTimeLayout = GridEX_Selected_DesignTimeLayout
        Me.GridEX_Selected.EmptyRows = True
        Me.GridEX_Selected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_Selected.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Selected.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Selected.GroupByBoxVisible = False
        Me.GridEX_Selected.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Selected.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX_Selected.Location = New System.Drawing.Point(570, 25)
        Me.GridEX_Selected.Name = "GridEX_Selected"
        Me.GridEX_Selected.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX_Selected.Size = New System.Drawing.Size(217, 378)
        Me.GridEX_Selected.TabIndex = 7
        '
        'GridEX_Avaliable
        '
        Me.GridEX_Avaliable.AllowCardSizing = False
        Me.GridEX_Avaliable.AllowColumnDrag = False
        Me.GridEX_Avaliable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_Avaliable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX_Avaliable.ColumnAutoResize = True
        GridEX_Avaliable_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><Key>Smart List</Key><Caption>Smart List</Caption><Gr" & _
            "oupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEX_Avaliable.DesignTimeLayout = GridEX_Avaliable_DesignTimeLayout
        Me.GridEX_Avaliable.EmptyRows = True
        Me.GridEX_Avaliable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_Avaliable.FrozenColumns = 1
        Me.GridEX_Avaliable.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Avaliable.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Avaliable.GroupByBoxVisible = False
        Me.GridEX_Avaliable.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_Avaliable.ImageList = Me.ImageList1
        Me.GridEX_Avaliable.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX_Avaliable.Location = New System.Drawing.Point(9, 25)
        Me.GridEX_Avaliable.Name = "GridEX_Avaliable"
        Me.GridEX_Avaliable.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX_Avaliable.Size = New System.Drawing.Size(504, 378)
        Me.GridEX_Avaliable.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "ACT_Users.bmp")
        '
        'lblSelected
        '
        Me.lblSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(568, 9)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(49, 13)
        Me.lblSelected.TabIndex = 9
        Me.lblSelected.Text = "Selected"
        '
        'lblAvailable
        '
        Me.lblAvailable.AutoSize = True
        Me.lblAvailable.Location = New System.Drawing.Point(9, 9)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(50, 13)
        Me.lblAvailable.TabIndex = 8
        Me.lblAvailable.Text = "Available"
        '
        'uichkAllFields
        '
        Me.uichkAllFields.ACTBindable = True
        Me.uichkAllFields.ACTField = Nothing
        Me.uichkAllFields.ACTFieldDescriptor = Nothing
        Me.uichkAllFields.ACTFieldType = Act.Framework.Database.FieldDataType.EntityRef
        Me.uichkAllFields.ACTisRemovable = "True"
        Me.uichkAllFields.ACTSecurity = ""
        Me.uichkAllFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uichkAllFields.AutoSize = True
        Me.uichkAllFields.BackColor = System.Drawing.Color.White
        Me.uichkAllFields.EntityBindingSource = Nothing
        Me.uichkAllFields.EntityBitMap = Nothing
        Me.uichkAllFields.EntityDescriptor = Nothing
        Me.uichkAllFields.EntityIcon = Nothing
        Me.uichkAllFields.EntityList = Nothing
        Me.uichkAllFields.EntityManager = Nothing
        Me.uichkAllFields.EntityName = ""
        Me.uichkAllFields.FieldDescriptor = Nothing
        Me.uichkAllFields.HostFramework = Nothing
        Me.uichkAllFields.isEnabled = True
        Me.uichkAllFields.IsReadOnly = False
        Me.uichkAllFields.isVisible = True
        Me.uichkAllFields.Location = New System.Drawing.Point(9, 424)
        Me.uichkAllFields.Name = "uichkAllFields"
        Me.uichkAllFields.Size = New System.Drawing.Size(104, 17)
        Me.uichkAllFields.TabIndex = 3
        Me.uichkAllFields.Text = "Display All Fields"
        Me.uichkAllFields.Tooltip = ""
        Me.uichkAllFields.Visible = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.ACTisRemovable = "True"
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BorderColor = System.Drawing.Color.Black
        Me.uiBtnOK.BorderWidth = 1
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(570, 414)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 1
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
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(687, 414)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 2
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.Tooltip = ""
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnremoveAll
        '
        Me.uiBtnremoveAll.ACTisRemovable = "True"
        Me.uiBtnremoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnremoveAll.BorderColor = System.Drawing.Color.Black
        Me.uiBtnremoveAll.BorderWidth = 1
        Me.uiBtnremoveAll.Location = New System.Drawing.Point(519, 177)
        Me.uiBtnremoveAll.Name = "uiBtnremoveAll"
        Me.uiBtnremoveAll.Size = New System.Drawing.Size(45, 26)
        Me.uiBtnremoveAll.TabIndex = 6
        Me.uiBtnremoveAll.Text = "<<"
        Me.uiBtnremoveAll.Tooltip = ""
        Me.uiBtnremoveAll.UseVisualStyleBackColor = True
        '
        'uiBtnAddGroups
        '
        Me.uiBtnAddGroups.ACTisRemovable = "True"
        Me.uiBtnAddGroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddGroups.BorderColor = System.Drawing.Color.Black
        Me.uiBtnAddGroups.BorderWidth = 1
        Me.uiBtnAddGroups.Location = New System.Drawing.Point(519, 57)
        Me.uiBtnAddGroups.Name = "uiBtnAddGroups"
        Me.uiBtnAddGroups.Size = New System.Drawing.Size(45, 26)
        Me.uiBtnAddGroups.TabIndex = 3
        Me.uiBtnAddGroups.Text = ">"
        Me.uiBtnAddGroups.Tooltip = ""
        Me.uiBtnAddGroups.UseVisualStyleBackColor = True
        '
        'uiBtnAddAll
        '
        Me.uiBtnAddAll.ACTisRemovable = "True"
        Me.uiBtnAddAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddAll.BorderColor = System.Drawing.Color.Black
        Me.uiBtnAddAll.BorderWidth = 1
        Me.uiBtnAddAll.Location = New System.Drawing.Point(519, 145)
        Me.uiBtnAddAll.Name = "uiBtnAddAll"
        Me.uiBtnAddAll.Size = New System.Drawing.Size(45, 26)
        Me.uiBtnAddAll.TabIndex = 5
        Me.uiBtnAddAll.Text = ">>"
        Me.uiBtnAddAll.Tooltip = ""
        Me.uiBtnAddAll.UseVisualStyleBackColor = True
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.ACTisRemovable = "True"
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.BorderColor = System.Drawing.Color.Black
        Me.uiBtnRemove.BorderWidth = 1
        Me.uiBtnRemove.Location = New System.Drawing.Point(519, 89)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(45, 26)
        Me.uiBtnRemove.TabIndex = 4
        Me.uiBtnRemove.Text = "<"
        Me.uiBtnRemove.Tooltip = ""
        Me.uiBtnRemove.UseVisualStyleBackColor = True
        '
        'frmSelectOpportunities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 457)
        Me.Controls.Add(Me.uichkAllFields)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.GridEX_Selected)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.GridEX_Avaliable)
        Me.Controls.Add(Me.uiBtnremoveAll)
        Me.Controls.Add(Me.uiBtnAddGroups)
        Me.Controls.Add(Me.lblAvailable)
        Me.Controls.Add(Me.uiBtnAddAll)
        Me.Controls.Add(Me.lblSelected)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectOpportunities"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Opportunity"
        CType(Me.GridEX_Selected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_Avaliable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnCancel As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents GridEX_Avaliable As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Selected As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnremoveAll As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnAddAll As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnRemove As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uiBtnAddGroups As Gallanex.Common.Classes.CustomControls.ButtonGallanex
    Friend WithEvents uichkAllFields As Gallanex.Common.Classes.CustomControls.CheckBoxGallanex
    Friend WithEvents lblAvailable As System.Windows.Forms.Label
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
