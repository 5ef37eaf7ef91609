<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrComboBoxMultiSelectGallanex
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim editCategories_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrComboBoxMultiSelectGallanex))
        Me.editCategories = New Janus.Windows.GridEX.EditControls.CheckedComboBox()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuEditList1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditList")
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuEditList = New Janus.Windows.UI.CommandBars.UICommand("mnuEditList")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebarUSRCombo = New Janus.Windows.UI.CommandBars.UIRebar()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarUSRCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'editCategories
        '
        Me.editCategories.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.editCategories.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.UiCommandManager1.SetContextMenu(Me.editCategories, Me.UiContextMenu1)
        editCategories_DesignTimeLayout.LayoutString = resources.GetString("editCategories_DesignTimeLayout.LayoutString")
        Me.editCategories.DesignTimeLayout = editCategories_DesignTimeLayout
        Me.editCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.editCategories.Location = New System.Drawing.Point(0, 0)
        Me.editCategories.Name = "editCategories"
        Me.editCategories.SaveSettings = False
        Me.editCategories.Size = New System.Drawing.Size(200, 20)
        Me.editCategories.TabIndex = 1
        Me.editCategories.ValuesDataMember = Nothing
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEditList})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("f76f8ed1-d03e-4b42-8907-bd7d2a106c79")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebarUSRCombo
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEditList1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnuEditList1
        '
        Me.mnuEditList1.Key = "mnuEditList"
        Me.mnuEditList1.Name = "mnuEditList1"
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 20)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(200, 0)
        '
        'mnuEditList
        '
        Me.mnuEditList.Key = "mnuEditList"
        Me.mnuEditList.Name = "mnuEditList"
        Me.mnuEditList.Text = "Edit List"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 20)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(200, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 20)
        '
        'TopRebarUSRCombo
        '
        Me.TopRebarUSRCombo.CommandManager = Me.UiCommandManager1
        Me.TopRebarUSRCombo.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarUSRCombo.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarUSRCombo.Name = "TopRebarUSRCombo"
        Me.TopRebarUSRCombo.Size = New System.Drawing.Size(200, 0)
        '
        'usrComboBoxMultiSelectGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.editCategories)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.TopRebarUSRCombo)
        Me.Controls.Add(Me.BottomRebar1)
        Me.Name = "usrComboBoxMultiSelectGallanex"
        Me.Size = New System.Drawing.Size(200, 20)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarUSRCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents editCategories As Janus.Windows.GridEX.EditControls.CheckedComboBox
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuEditList As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuEditList1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarUSRCombo As Janus.Windows.UI.CommandBars.UIRebar
End Class
