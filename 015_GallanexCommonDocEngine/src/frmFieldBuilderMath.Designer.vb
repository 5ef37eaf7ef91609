Imports Janus.Windows.GridEX.EditControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldBuilderMath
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFieldBuilderMath))
        Dim GridEXToolbar_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.mnuEdit_Paste1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Paste")
        Me.mnuEdit_Copy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Copy")
        Me.mnuEdit_Cut1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Cut")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEdit_Redo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Redo")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEdit_Insert1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Insert")
        Me.ImageListEdit = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuEdit_Cut = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Cut")
        Me.mnuEdit_Copy = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Copy")
        Me.mnuEdit_Paste = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Paste")
        Me.mnuEdit_Undo = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Undo")
        Me.mnuEdit_Redo = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Redo")
        Me.mnuEdit_Insert = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Insert")
        Me.mnuEdit_Open = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Open")
        Me.UiContextMenuEdit = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuEdit_Undo1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit_Undo")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pnlEditor = New System.Windows.Forms.Panel
        Me.UiBtnInsertFieldReplace = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertDateDiff = New Janus.Windows.EditControls.UIButton
        Me.uiBtnTest = New Janus.Windows.EditControls.UIButton
        Me.GridEXToolbar = New Janus.Windows.GridEX.GridEX
        Me.cboFieldTypes = New System.Windows.Forms.ComboBox
        Me.UiBtnInsertIFElseDate = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertIFElseString = New Janus.Windows.EditControls.UIButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.UibtnAddField = New Janus.Windows.EditControls.UIButton
        Me.lblFieldSQL = New System.Windows.Forms.Label
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.lblFieldName = New System.Windows.Forms.Label
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton
        Me.odsViewNames = New System.Data.DataSet
        Me.ViewNames = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.UiBtnInsertParameters = New Janus.Windows.EditControls.UIButton
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenuEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridEXToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuEdit_Paste1
        '
        Me.mnuEdit_Paste1.Key = "mnuEdit_Paste"
        Me.mnuEdit_Paste1.Name = "mnuEdit_Paste1"
        '
        'mnuEdit_Copy1
        '
        Me.mnuEdit_Copy1.Key = "mnuEdit_Copy"
        Me.mnuEdit_Copy1.Name = "mnuEdit_Copy1"
        '
        'mnuEdit_Cut1
        '
        Me.mnuEdit_Cut1.Key = "mnuEdit_Cut"
        Me.mnuEdit_Cut1.Name = "mnuEdit_Cut1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuEdit_Redo1
        '
        Me.mnuEdit_Redo1.Key = "mnuEdit_Redo"
        Me.mnuEdit_Redo1.Name = "mnuEdit_Redo1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuEdit_Insert1
        '
        Me.mnuEdit_Insert1.Key = "mnuEdit_Insert"
        Me.mnuEdit_Insert1.Name = "mnuEdit_Insert1"
        '
        'ImageListEdit
        '
        Me.ImageListEdit.ImageStream = CType(resources.GetObject("ImageListEdit.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListEdit.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListEdit.Images.SetKeyName(0, "")
        Me.ImageListEdit.Images.SetKeyName(1, "")
        Me.ImageListEdit.Images.SetKeyName(2, "")
        Me.ImageListEdit.Images.SetKeyName(3, "")
        Me.ImageListEdit.Images.SetKeyName(4, "")
        Me.ImageListEdit.Images.SetKeyName(5, "")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(813, 507)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Selected SQL Column:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(629, 505)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Selected ACT! Field:"
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(1198, 0)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEdit_Cut, Me.mnuEdit_Copy, Me.mnuEdit_Paste, Me.mnuEdit_Undo, Me.mnuEdit_Redo, Me.mnuEdit_Insert, Me.mnuEdit_Open})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenuEdit})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("eb1b9d98-ee40-49e1-829f-2dbf6f4eb4d2")
        Me.UiCommandManager1.ImageList = Me.ImageListEdit
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(3, 557)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(1167, 0)
        '
        'mnuEdit_Cut
        '
        Me.mnuEdit_Cut.ImageIndex = 0
        Me.mnuEdit_Cut.Key = "mnuEdit_Cut"
        Me.mnuEdit_Cut.Name = "mnuEdit_Cut"
        Me.mnuEdit_Cut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnuEdit_Cut.Text = "Cut"
        '
        'mnuEdit_Copy
        '
        Me.mnuEdit_Copy.ImageIndex = 1
        Me.mnuEdit_Copy.Key = "mnuEdit_Copy"
        Me.mnuEdit_Copy.Name = "mnuEdit_Copy"
        Me.mnuEdit_Copy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuEdit_Copy.Text = "Copy"
        '
        'mnuEdit_Paste
        '
        Me.mnuEdit_Paste.ImageIndex = 2
        Me.mnuEdit_Paste.Key = "mnuEdit_Paste"
        Me.mnuEdit_Paste.Name = "mnuEdit_Paste"
        Me.mnuEdit_Paste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuEdit_Paste.Text = "Paste"
        '
        'mnuEdit_Undo
        '
        Me.mnuEdit_Undo.ImageIndex = 3
        Me.mnuEdit_Undo.Key = "mnuEdit_Undo"
        Me.mnuEdit_Undo.Name = "mnuEdit_Undo"
        Me.mnuEdit_Undo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnuEdit_Undo.Text = "Undo"
        '
        'mnuEdit_Redo
        '
        Me.mnuEdit_Redo.ImageIndex = 4
        Me.mnuEdit_Redo.Key = "mnuEdit_Redo"
        Me.mnuEdit_Redo.Name = "mnuEdit_Redo"
        Me.mnuEdit_Redo.Text = "Redo"
        '
        'mnuEdit_Insert
        '
        Me.mnuEdit_Insert.ImageIndex = 5
        Me.mnuEdit_Insert.Key = "mnuEdit_Insert"
        Me.mnuEdit_Insert.Name = "mnuEdit_Insert"
        Me.mnuEdit_Insert.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.mnuEdit_Insert.Text = "Insert ACT! Field..."
        '
        'mnuEdit_Open
        '
        Me.mnuEdit_Open.Key = "mnuEdit_Open"
        Me.mnuEdit_Open.Name = "mnuEdit_Open"
        Me.mnuEdit_Open.Text = "Open URL Editor..."
        '
        'UiContextMenuEdit
        '
        Me.UiContextMenuEdit.CommandManager = Me.UiCommandManager1
        Me.UiContextMenuEdit.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEdit_Undo1, Me.mnuEdit_Redo1, Me.Separator1, Me.mnuEdit_Cut1, Me.mnuEdit_Copy1, Me.mnuEdit_Paste1, Me.Separator2, Me.mnuEdit_Insert1})
        Me.UiContextMenuEdit.Key = "UiContextMenuEdit"
        Me.UiContextMenuEdit.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'mnuEdit_Undo1
        '
        Me.mnuEdit_Undo1.Key = "mnuEdit_Undo"
        Me.mnuEdit_Undo1.Name = "mnuEdit_Undo1"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(3, 17)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 540)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(1170, 17)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 540)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertParameters)
        Me.GroupBox1.Controls.Add(Me.pnlEditor)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertFieldReplace)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertDateDiff)
        Me.GroupBox1.Controls.Add(Me.uiBtnTest)
        Me.GroupBox1.Controls.Add(Me.GridEXToolbar)
        Me.GroupBox1.Controls.Add(Me.cboFieldTypes)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertIFElseDate)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertIFElseString)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.UibtnAddField)
        Me.GroupBox1.Controls.Add(Me.BottomRebar1)
        Me.GroupBox1.Controls.Add(Me.LeftRebar1)
        Me.GroupBox1.Controls.Add(Me.RightRebar1)
        Me.GroupBox1.Controls.Add(Me.lblFieldSQL)
        Me.GroupBox1.Controls.Add(Me.lstFields)
        Me.GroupBox1.Controls.Add(Me.lblFieldName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1173, 560)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'pnlEditor
        '
        Me.pnlEditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlEditor.Location = New System.Drawing.Point(382, 16)
        Me.pnlEditor.Name = "pnlEditor"
        Me.pnlEditor.Size = New System.Drawing.Size(780, 432)
        Me.pnlEditor.TabIndex = 39
        '
        'UiBtnInsertFieldReplace
        '
        Me.UiBtnInsertFieldReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertFieldReplace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertFieldReplace.Location = New System.Drawing.Point(1048, 454)
        Me.UiBtnInsertFieldReplace.Name = "UiBtnInsertFieldReplace"
        Me.UiBtnInsertFieldReplace.Size = New System.Drawing.Size(116, 30)
        Me.UiBtnInsertFieldReplace.TabIndex = 35
        Me.UiBtnInsertFieldReplace.Text = "Insert Replace Field Value"
        '
        'UiBtnInsertDateDiff
        '
        Me.UiBtnInsertDateDiff.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertDateDiff.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertDateDiff.Location = New System.Drawing.Point(918, 454)
        Me.UiBtnInsertDateDiff.Name = "UiBtnInsertDateDiff"
        Me.UiBtnInsertDateDiff.Size = New System.Drawing.Size(124, 30)
        Me.UiBtnInsertDateDiff.TabIndex = 31
        Me.UiBtnInsertDateDiff.Text = "Insert Date Difference"
        '
        'uiBtnTest
        '
        Me.uiBtnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnTest.Location = New System.Drawing.Point(403, 513)
        Me.uiBtnTest.Name = "uiBtnTest"
        Me.uiBtnTest.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnTest.TabIndex = 27
        Me.uiBtnTest.Text = "Test"
        '
        'GridEXToolbar
        '
        Me.GridEXToolbar.AllowCardSizing = False
        Me.GridEXToolbar.AllowColumnDrag = False
        Me.GridEXToolbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridEXToolbar.ColumnAutoResize = True
        Me.GridEXToolbar.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXToolbar_DesignTimeLayout.LayoutString = resources.GetString("GridEXToolbar_DesignTimeLayout.LayoutString")
        Me.GridEXToolbar.DesignTimeLayout = GridEXToolbar_DesignTimeLayout
        Me.GridEXToolbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXToolbar.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXToolbar.GroupByBoxVisible = False
        Me.GridEXToolbar.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXToolbar.Location = New System.Drawing.Point(6, 39)
        Me.GridEXToolbar.Name = "GridEXToolbar"
        Me.GridEXToolbar.Size = New System.Drawing.Size(160, 504)
        Me.GridEXToolbar.TabIndex = 17
        Me.GridEXToolbar.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        '
        'cboFieldTypes
        '
        Me.cboFieldTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldTypes.FormattingEnabled = True
        Me.cboFieldTypes.Location = New System.Drawing.Point(182, 36)
        Me.cboFieldTypes.Name = "cboFieldTypes"
        Me.cboFieldTypes.Size = New System.Drawing.Size(91, 21)
        Me.cboFieldTypes.TabIndex = 21
        '
        'UiBtnInsertIFElseDate
        '
        Me.UiBtnInsertIFElseDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertIFElseDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertIFElseDate.Location = New System.Drawing.Point(788, 454)
        Me.UiBtnInsertIFElseDate.Name = "UiBtnInsertIFElseDate"
        Me.UiBtnInsertIFElseDate.Size = New System.Drawing.Size(124, 30)
        Me.UiBtnInsertIFElseDate.TabIndex = 26
        Me.UiBtnInsertIFElseDate.Text = "Insert If/Else Date"
        '
        'UiBtnInsertIFElseString
        '
        Me.UiBtnInsertIFElseString.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertIFElseString.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertIFElseString.Location = New System.Drawing.Point(664, 454)
        Me.UiBtnInsertIFElseString.Name = "UiBtnInsertIFElseString"
        Me.UiBtnInsertIFElseString.Size = New System.Drawing.Size(118, 30)
        Me.UiBtnInsertIFElseString.TabIndex = 25
        Me.UiBtnInsertIFElseString.Text = "Insert If/Else String"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(179, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Field(s) type to use:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Table to use in this formula:"
        '
        'UibtnAddField
        '
        Me.UibtnAddField.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UibtnAddField.Location = New System.Drawing.Point(277, 35)
        Me.UibtnAddField.Name = "UibtnAddField"
        Me.UibtnAddField.Size = New System.Drawing.Size(64, 23)
        Me.UibtnAddField.TabIndex = 6
        Me.UibtnAddField.Text = "Add Field"
        '
        'lblFieldSQL
        '
        Me.lblFieldSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFieldSQL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFieldSQL.Location = New System.Drawing.Point(822, 524)
        Me.lblFieldSQL.Margin = New System.Windows.Forms.Padding(5)
        Me.lblFieldSQL.Name = "lblFieldSQL"
        Me.lblFieldSQL.Size = New System.Drawing.Size(340, 25)
        Me.lblFieldSQL.TabIndex = 7
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(182, 63)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(176, 459)
        Me.lstFields.Sorted = True
        Me.lstFields.TabIndex = 9
        '
        'lblFieldName
        '
        Me.lblFieldName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFieldName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFieldName.Location = New System.Drawing.Point(632, 524)
        Me.lblFieldName.Margin = New System.Windows.Forms.Padding(5)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(188, 25)
        Me.lblFieldName.TabIndex = 6
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(967, 578)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 4
        Me.uiBtnClose.Text = "&OK"
        '
        'UiButton1
        '
        Me.UiButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiButton1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButton1.Location = New System.Drawing.Point(1076, 578)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(100, 30)
        Me.UiButton1.TabIndex = 5
        Me.UiButton1.Text = "&Cancel"
        '
        'odsViewNames
        '
        Me.odsViewNames.DataSetName = "odsViewNames"
        Me.odsViewNames.Tables.AddRange(New System.Data.DataTable() {Me.ViewNames})
        '
        'ViewNames
        '
        Me.ViewNames.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.ViewNames.TableName = "ViewNames"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Visible"
        Me.DataColumn1.DataType = GetType(Boolean)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "icon"
        Me.DataColumn2.DataType = GetType(Object)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ViewName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ViewKey"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "ImageKey"
        '
        'UiBtnInsertParameters
        '
        Me.UiBtnInsertParameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnInsertParameters.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertParameters.Location = New System.Drawing.Point(445, 454)
        Me.UiBtnInsertParameters.Name = "UiBtnInsertParameters"
        Me.UiBtnInsertParameters.Size = New System.Drawing.Size(118, 30)
        Me.UiBtnInsertParameters.TabIndex = 43
        Me.UiBtnInsertParameters.Text = "Insert Parameters"
        '
        'frmFieldBuilderMath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1198, 620)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiBtnClose)
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "frmFieldBuilderMath"
        Me.ShowInTaskbar = False
        Me.Text = "Build Formula"
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenuEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridEXToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuEdit_Paste1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Copy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Cut1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Redo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Insert1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageListEdit As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuEdit_Cut As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Copy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Paste As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Undo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Redo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Insert As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit_Open As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents lblFieldSQL As System.Windows.Forms.Label
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiContextMenuEdit As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuEdit_Undo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UibtnAddField As Janus.Windows.EditControls.UIButton
    Friend WithEvents GridEXToolbar As Janus.Windows.GridEX.GridEX
    Friend WithEvents cboFieldTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents odsViewNames As System.Data.DataSet
    Friend WithEvents ViewNames As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents uiBtnTest As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertIFElseDate As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertIFElseString As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertDateDiff As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertFieldReplace As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlEditor As System.Windows.Forms.Panel
    Friend WithEvents UiBtnInsertParameters As Janus.Windows.EditControls.UIButton

End Class
