<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrPanelNavBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrPanelNavBar))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.mnuNavFirst1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavFirst")
        Me.mnuNavBack1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavBack")
        Me.mnuNavPositionText1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavPositionText")
        Me.mnuNavNext1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavNext")
        Me.mnuNavLast1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavLast")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuCancel1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCancel")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMath1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMath")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuOpenParent1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.UiCommandBar2 = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.mnuSaveClose2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSaveClose")
        Me.mnuNavFirst = New Janus.Windows.UI.CommandBars.UICommand("mnuNavFirst")
        Me.mnuNavBack = New Janus.Windows.UI.CommandBars.UICommand("mnuNavBack")
        Me.mnuNavPositionText = New Janus.Windows.UI.CommandBars.UICommand("mnuNavPositionText")
        Me.mnuNavNext = New Janus.Windows.UI.CommandBars.UICommand("mnuNavNext")
        Me.mnuNavLast = New Janus.Windows.UI.CommandBars.UICommand("mnuNavLast")
        Me.mnuDelete = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuMath = New Janus.Windows.UI.CommandBars.UICommand("mnuMath")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuSave = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuCancel = New Janus.Windows.UI.CommandBars.UICommand("mnuCancel")
        Me.mnuSaveClose = New Janus.Windows.UI.CommandBars.UICommand("mnuSaveClose")
        Me.mnuOpenParent = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebarPanelNavBar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarPanelNavBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarPanelNavBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Navigation_Back.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Navigation_First.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Last.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Navigation_Next.bmp")
        Me.ImageList1.Images.SetKeyName(4, "MathMadeSimple16.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Delete.bmp")
        Me.ImageList1.Images.SetKeyName(6, "ACT_Print.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(8, "new.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Save_Close.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Remove.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Cancel.bmp")
        Me.ImageList1.Images.SetKeyName(12, "OpenParent.bmp")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1, Me.UiCommandBar2})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNavFirst, Me.mnuNavBack, Me.mnuNavPositionText, Me.mnuNavNext, Me.mnuNavLast, Me.mnuDelete, Me.mnuMath, Me.mnuPrint, Me.mnuSave, Me.mnuNew, Me.mnuCancel, Me.mnuSaveClose, Me.mnuOpenParent})
        Me.UiCommandManager1.ContainerControl = Me
        CType(Me.UiCommandManager1.EditContextMenu, Janus.Windows.UI.CommandBars.UIContextMenu).Key = ""
        Me.UiCommandManager1.Id = New System.Guid("9b80b855-2807-444d-a07c-d9b558d583cb")
        Me.UiCommandManager1.ImageList = Me.ImageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebarPanelNavBar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 26)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(1026, 0)
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNavFirst1, Me.mnuNavBack1, Me.mnuNavPositionText1, Me.mnuNavNext1, Me.mnuNavLast1, Me.Separator1, Me.mnuNew1, Me.mnuSave1, Me.mnuPrint1, Me.Separator4, Me.mnuDelete1, Me.mnuCancel1, Me.Separator2, Me.mnuMath1, Me.Separator3, Me.mnuOpenParent1})
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandBar1.Size = New System.Drawing.Size(631, 28)
        Me.UiCommandBar1.Text = "CommandBar1"
        Me.UiCommandBar1.Wrappable = Janus.Windows.UI.InheritableBoolean.False
        '
        'mnuNavFirst1
        '
        Me.mnuNavFirst1.Key = "mnuNavFirst"
        Me.mnuNavFirst1.Name = "mnuNavFirst1"
        '
        'mnuNavBack1
        '
        Me.mnuNavBack1.Key = "mnuNavBack"
        Me.mnuNavBack1.Name = "mnuNavBack1"
        '
        'mnuNavPositionText1
        '
        Me.mnuNavPositionText1.Key = "mnuNavPositionText"
        Me.mnuNavPositionText1.Name = "mnuNavPositionText1"
        '
        'mnuNavNext1
        '
        Me.mnuNavNext1.Key = "mnuNavNext"
        Me.mnuNavNext1.Name = "mnuNavNext1"
        '
        'mnuNavLast1
        '
        Me.mnuNavLast1.Key = "mnuNavLast"
        Me.mnuNavLast1.Name = "mnuNavLast1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuNew1
        '
        Me.mnuNew1.Key = "mnuNew"
        Me.mnuNew1.Name = "mnuNew1"
        '
        'mnuSave1
        '
        Me.mnuSave1.Key = "mnuSave"
        Me.mnuSave1.Name = "mnuSave1"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuDelete1
        '
        Me.mnuDelete1.Key = "mnuDelete"
        Me.mnuDelete1.Name = "mnuDelete1"
        '
        'mnuCancel1
        '
        Me.mnuCancel1.Key = "mnuCancel"
        Me.mnuCancel1.Name = "mnuCancel1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuMath1
        '
        Me.mnuMath1.Key = "mnuMath"
        Me.mnuMath1.Name = "mnuMath1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuOpenParent1
        '
        Me.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
        Me.mnuOpenParent1.Key = "mnuOpenParent"
        Me.mnuOpenParent1.Name = "mnuOpenParent1"
        '
        'UiCommandBar2
        '
        Me.UiCommandBar2.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandBar2.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSaveClose2})
        Me.UiCommandBar2.FloatingLocation = New System.Drawing.Point(806, 170)
        Me.UiCommandBar2.FloatingSize = New System.Drawing.Size(221, 22)
        Me.UiCommandBar2.Key = "CommandBar2"
        Me.UiCommandBar2.Location = New System.Drawing.Point(1503, 0)
        Me.UiCommandBar2.Name = "UiCommandBar2"
        Me.UiCommandBar2.RowIndex = 0
        Me.UiCommandBar2.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandBar2.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False
        Me.UiCommandBar2.Size = New System.Drawing.Size(119, 28)
        Me.UiCommandBar2.Text = "CommandBar2"
        Me.UiCommandBar2.Wrappable = Janus.Windows.UI.InheritableBoolean.False
        '
        'mnuSaveClose2
        '
        Me.mnuSaveClose2.Key = "mnuSaveClose"
        Me.mnuSaveClose2.Name = "mnuSaveClose2"
        '
        'mnuNavFirst
        '
        Me.mnuNavFirst.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuNavFirst.ImageKey = "Navigation_First.bmp"
        Me.mnuNavFirst.Key = "mnuNavFirst"
        Me.mnuNavFirst.Name = "mnuNavFirst"
        Me.mnuNavFirst.Text = "First"
        '
        'mnuNavBack
        '
        Me.mnuNavBack.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuNavBack.ImageKey = "Navigation_Back.bmp"
        Me.mnuNavBack.Key = "mnuNavBack"
        Me.mnuNavBack.Name = "mnuNavBack"
        Me.mnuNavBack.Text = "Back"
        '
        'mnuNavPositionText
        '
        Me.mnuNavPositionText.CommandType = Janus.Windows.UI.CommandBars.CommandType.Command
        Me.mnuNavPositionText.Key = "mnuNavPositionText"
        Me.mnuNavPositionText.Name = "mnuNavPositionText"
        Me.mnuNavPositionText.Text = "Position"
        '
        'mnuNavNext
        '
        Me.mnuNavNext.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuNavNext.ImageKey = "Navigation_Next.bmp"
        Me.mnuNavNext.Key = "mnuNavNext"
        Me.mnuNavNext.Name = "mnuNavNext"
        Me.mnuNavNext.Text = "Next"
        '
        'mnuNavLast
        '
        Me.mnuNavLast.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuNavLast.ImageKey = "Navigation_Last.bmp"
        Me.mnuNavLast.Key = "mnuNavLast"
        Me.mnuNavLast.Name = "mnuNavLast"
        Me.mnuNavLast.Text = "last"
        '
        'mnuDelete
        '
        Me.mnuDelete.ImageKey = "Delete.bmp"
        Me.mnuDelete.Key = "mnuDelete"
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "Delete"
        '
        'mnuMath
        '
        Me.mnuMath.ImageKey = "MathMadeSimple16.bmp"
        Me.mnuMath.Key = "mnuMath"
        Me.mnuMath.Name = "mnuMath"
        Me.mnuMath.Text = "Math "
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "ACT_Print.bmp"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        '
        'mnuSave
        '
        Me.mnuSave.ImageKey = "Save.bmp"
        Me.mnuSave.Key = "mnuSave"
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        '
        'mnuNew
        '
        Me.mnuNew.ImageKey = "new.bmp"
        Me.mnuNew.Key = "mnuNew"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New"
        '
        'mnuCancel
        '
        Me.mnuCancel.ImageKey = "Cancel.bmp"
        Me.mnuCancel.Key = "mnuCancel"
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuSaveClose
        '
        Me.mnuSaveClose.ImageKey = "Save.bmp"
        Me.mnuSaveClose.Key = "mnuSaveClose"
        Me.mnuSaveClose.Name = "mnuSaveClose"
        Me.mnuSaveClose.Text = "Save and Close"
        '
        'mnuOpenParent
        '
        Me.mnuOpenParent.ImageKey = "OpenParent.bmp"
        Me.mnuOpenParent.Key = "mnuOpenParent"
        Me.mnuOpenParent.Name = "mnuOpenParent"
        Me.mnuOpenParent.Text = "Open Parent"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(1026, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebarPanelNavBar1
        '
        Me.TopRebarPanelNavBar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1, Me.UiCommandBar2})
        Me.TopRebarPanelNavBar1.CommandManager = Me.UiCommandManager1
        Me.TopRebarPanelNavBar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebarPanelNavBar1.Controls.Add(Me.UiCommandBar2)
        Me.TopRebarPanelNavBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarPanelNavBar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarPanelNavBar1.Name = "TopRebarPanelNavBar1"
        Me.TopRebarPanelNavBar1.Size = New System.Drawing.Size(1622, 28)
        '
        'usrPanelNavBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TopRebarPanelNavBar1)
        Me.Name = "usrPanelNavBar"
        Me.Size = New System.Drawing.Size(1622, 26)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarPanelNavBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarPanelNavBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarPanelNavBar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuNavFirst As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavBack As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavPositionText As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavNext As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavLast As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMath As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCancel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSaveClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuNavFirst1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavBack1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavPositionText1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavNext1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavLast1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMath1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCommandBar2 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuSaveClose2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCancel1 As Janus.Windows.UI.CommandBars.UICommand

End Class
