Imports Gallanex.Common.Dashboards

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        '
        'CommandColorBarItem4
        '
        Me.CommandColorBarItem4.Hint = "Set the background color of the control"
        Me.CommandColorBarItem4.Id = 6
        Me.CommandColorBarItem4.Name = "CommandColorBarItem4"
        '
        'CommandBarItem57
        '
        Me.CommandBarItem57.Caption = "&Left"
        Me.CommandBarItem57.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyLeft
        Me.CommandBarItem57.Enabled = False
        Me.CommandBarItem57.Hint = "Align the control's text to the left"
        Me.CommandBarItem57.Id = 7
        Me.CommandBarItem57.ImageIndex = 5
        Me.CommandBarItem57.Name = "CommandBarItem57"
        '
        'CommandBarItem58
        '
        Me.CommandBarItem58.Caption = "&Center"
        Me.CommandBarItem58.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyCenter
        Me.CommandBarItem58.Enabled = False
        Me.CommandBarItem58.Hint = "Align the control's text to the center"
        Me.CommandBarItem58.Id = 8
        Me.CommandBarItem58.ImageIndex = 6
        Me.CommandBarItem58.Name = "CommandBarItem58"
        '
        'CommandBarItem59
        '
        Me.CommandBarItem59.Caption = "&Rights"
        Me.CommandBarItem59.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyRight
        Me.CommandBarItem59.Enabled = False
        Me.CommandBarItem59.Hint = "Align the control's text to the right"
        Me.CommandBarItem59.Id = 9
        Me.CommandBarItem59.ImageIndex = 7
        Me.CommandBarItem59.Name = "CommandBarItem59"
        '
        'CommandBarItem60
        '
        Me.CommandBarItem60.Caption = "&Justify"
        Me.CommandBarItem60.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyJustify
        Me.CommandBarItem60.Enabled = False
        Me.CommandBarItem60.Hint = "Justify the control's text"
        Me.CommandBarItem60.Id = 10
        Me.CommandBarItem60.ImageIndex = 8
        Me.CommandBarItem60.Name = "CommandBarItem60"
        '
        'CommandBarItem61
        '
        Me.CommandBarItem61.Caption = "to &Grid"
        Me.CommandBarItem61.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignToGrid
        Me.CommandBarItem61.Enabled = False
        Me.CommandBarItem61.Hint = "Align the positions of the selected controls to the grid"
        Me.CommandBarItem61.Id = 11
        Me.CommandBarItem61.ImageIndex = 17
        Me.CommandBarItem61.Name = "CommandBarItem61"
        '
        'CommandBarItem62
        '
        Me.CommandBarItem62.Caption = "&Lefts"
        Me.CommandBarItem62.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignLefts
        Me.CommandBarItem62.Enabled = False
        Me.CommandBarItem62.Hint = "Left align the selected controls"
        Me.CommandBarItem62.Id = 12
        Me.CommandBarItem62.ImageIndex = 18
        Me.CommandBarItem62.Name = "CommandBarItem62"
        '
        'CommandBarItem63
        '
        Me.CommandBarItem63.Caption = "&Centers"
        Me.CommandBarItem63.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignVerticalCenters
        Me.CommandBarItem63.Enabled = False
        Me.CommandBarItem63.Hint = "Align the centers of the selected controls vertically"
        Me.CommandBarItem63.Id = 13
        Me.CommandBarItem63.ImageIndex = 19
        Me.CommandBarItem63.Name = "CommandBarItem63"
        '
        'CommandBarItem64
        '
        Me.CommandBarItem64.Caption = "&Rights"
        Me.CommandBarItem64.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignRights
        Me.CommandBarItem64.Enabled = False
        Me.CommandBarItem64.Hint = "Right align the selected controls"
        Me.CommandBarItem64.Id = 14
        Me.CommandBarItem64.ImageIndex = 20
        Me.CommandBarItem64.Name = "CommandBarItem64"
        '
        'CommandBarItem65
        '
        Me.CommandBarItem65.Caption = "&Tops"
        Me.CommandBarItem65.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTop
        Me.CommandBarItem65.Enabled = False
        Me.CommandBarItem65.Hint = "Align the tops of the selected controls"
        Me.CommandBarItem65.Id = 15
        Me.CommandBarItem65.ImageIndex = 21
        Me.CommandBarItem65.Name = "CommandBarItem65"
        '
        'CommandBarItem66
        '
        Me.CommandBarItem66.Caption = "&Middles"
        Me.CommandBarItem66.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignHorizontalCenters
        Me.CommandBarItem66.Enabled = False
        Me.CommandBarItem66.Hint = "Align the centers of the selected controls horizontally"
        Me.CommandBarItem66.Id = 16
        Me.CommandBarItem66.ImageIndex = 22
        Me.CommandBarItem66.Name = "CommandBarItem66"
        '
        'CommandBarItem67
        '
        Me.CommandBarItem67.Caption = "&Bottoms"
        Me.CommandBarItem67.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignBottom
        Me.CommandBarItem67.Enabled = False
        Me.CommandBarItem67.Hint = "Align the bottoms of the selected controls"
        Me.CommandBarItem67.Id = 17
        Me.CommandBarItem67.ImageIndex = 23
        Me.CommandBarItem67.Name = "CommandBarItem67"
        '
        'CommandBarItem68
        '
        Me.CommandBarItem68.Caption = "&Width"
        Me.CommandBarItem68.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControlWidth
        Me.CommandBarItem68.Enabled = False
        Me.CommandBarItem68.Hint = "Make the selected controls have the same width"
        Me.CommandBarItem68.Id = 18
        Me.CommandBarItem68.ImageIndex = 24
        Me.CommandBarItem68.Name = "CommandBarItem68"
        '
        'CommandBarItem69
        '
        Me.CommandBarItem69.Caption = "Size to Gri&d"
        Me.CommandBarItem69.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToGrid
        Me.CommandBarItem69.Enabled = False
        Me.CommandBarItem69.Hint = "Size the selected controls to the grid"
        Me.CommandBarItem69.Id = 19
        Me.CommandBarItem69.ImageIndex = 25
        Me.CommandBarItem69.Name = "CommandBarItem69"
        '
        'CommandBarItem70
        '
        Me.CommandBarItem70.Caption = "&Height"
        Me.CommandBarItem70.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControlHeight
        Me.CommandBarItem70.Enabled = False
        Me.CommandBarItem70.Hint = "Make the selected controls have the same height"
        Me.CommandBarItem70.Id = 20
        Me.CommandBarItem70.ImageIndex = 26
        Me.CommandBarItem70.Name = "CommandBarItem70"
        '
        'CommandBarItem71
        '
        Me.CommandBarItem71.Caption = "&Both"
        Me.CommandBarItem71.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControl
        Me.CommandBarItem71.Enabled = False
        Me.CommandBarItem71.Hint = "Make the selected controls the same size"
        Me.CommandBarItem71.Id = 21
        Me.CommandBarItem71.ImageIndex = 27
        Me.CommandBarItem71.Name = "CommandBarItem71"
        '
        'CommandBarItem72
        '
        Me.CommandBarItem72.Caption = "Make &Equal"
        Me.CommandBarItem72.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceMakeEqual
        Me.CommandBarItem72.Enabled = False
        Me.CommandBarItem72.Hint = "Make the spacing between the selected controls equal"
        Me.CommandBarItem72.Id = 22
        Me.CommandBarItem72.ImageIndex = 28
        Me.CommandBarItem72.Name = "CommandBarItem72"
        '
        'CommandBarItem73
        '
        Me.CommandBarItem73.Caption = "&Increase"
        Me.CommandBarItem73.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceIncrease
        Me.CommandBarItem73.Enabled = False
        Me.CommandBarItem73.Hint = "Increase the spacing between the selected controls"
        Me.CommandBarItem73.Id = 23
        Me.CommandBarItem73.ImageIndex = 29
        Me.CommandBarItem73.Name = "CommandBarItem73"
        '
        'CommandBarItem74
        '
        Me.CommandBarItem74.Caption = "&Decrease"
        Me.CommandBarItem74.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceDecrease
        Me.CommandBarItem74.Enabled = False
        Me.CommandBarItem74.Hint = "Decrease the spacing between the selected controls"
        Me.CommandBarItem74.Id = 24
        Me.CommandBarItem74.ImageIndex = 30
        Me.CommandBarItem74.Name = "CommandBarItem74"
        '
        'CommandBarItem75
        '
        Me.CommandBarItem75.Caption = "&Remove"
        Me.CommandBarItem75.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceConcatenate
        Me.CommandBarItem75.Enabled = False
        Me.CommandBarItem75.Hint = "Remove the spacing between the selected controls"
        Me.CommandBarItem75.Id = 25
        Me.CommandBarItem75.ImageIndex = 31
        Me.CommandBarItem75.Name = "CommandBarItem75"
        '
        'CommandBarItem76
        '
        Me.CommandBarItem76.Caption = "Make &Equal"
        Me.CommandBarItem76.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceMakeEqual
        Me.CommandBarItem76.Enabled = False
        Me.CommandBarItem76.Hint = "Make the spacing between the selected controls equal"
        Me.CommandBarItem76.Id = 26
        Me.CommandBarItem76.ImageIndex = 32
        Me.CommandBarItem76.Name = "CommandBarItem76"
        '
        'CommandBarItem77
        '
        Me.CommandBarItem77.Caption = "&Increase"
        Me.CommandBarItem77.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceIncrease
        Me.CommandBarItem77.Enabled = False
        Me.CommandBarItem77.Hint = "Increase the spacing between the selected controls"
        Me.CommandBarItem77.Id = 27
        Me.CommandBarItem77.ImageIndex = 33
        Me.CommandBarItem77.Name = "CommandBarItem77"
        '
        'CommandBarItem78
        '
        Me.CommandBarItem78.Caption = "&Decrease"
        Me.CommandBarItem78.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceDecrease
        Me.CommandBarItem78.Enabled = False
        Me.CommandBarItem78.Hint = "Decrease the spacing between the selected controls"
        Me.CommandBarItem78.Id = 28
        Me.CommandBarItem78.ImageIndex = 34
        Me.CommandBarItem78.Name = "CommandBarItem78"
        '
        'CommandBarItem79
        '
        Me.CommandBarItem79.Caption = "&Remove"
        Me.CommandBarItem79.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceConcatenate
        Me.CommandBarItem79.Enabled = False
        Me.CommandBarItem79.Hint = "Remove the spacing between the selected controls"
        Me.CommandBarItem79.Id = 29
        Me.CommandBarItem79.ImageIndex = 35
        Me.CommandBarItem79.Name = "CommandBarItem79"
        '
        'CommandBarItem80
        '
        Me.CommandBarItem80.Caption = "&Horizontally"
        Me.CommandBarItem80.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterHorizontally
        Me.CommandBarItem80.Enabled = False
        Me.CommandBarItem80.Hint = "Horizontally center the selected controls within a band"
        Me.CommandBarItem80.Id = 30
        Me.CommandBarItem80.ImageIndex = 36
        Me.CommandBarItem80.Name = "CommandBarItem80"
        '
        'CommandBarItem81
        '
        Me.CommandBarItem81.Caption = "&Vertically"
        Me.CommandBarItem81.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterVertically
        Me.CommandBarItem81.Enabled = False
        Me.CommandBarItem81.Hint = "Vertically center the selected controls within a band"
        Me.CommandBarItem81.Id = 31
        Me.CommandBarItem81.ImageIndex = 37
        Me.CommandBarItem81.Name = "CommandBarItem81"
        '
        'CommandBarItem82
        '
        Me.CommandBarItem82.Caption = "&Bring to Front"
        Me.CommandBarItem82.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BringToFront
        Me.CommandBarItem82.Enabled = False
        Me.CommandBarItem82.Hint = "Bring the selected controls to the front"
        Me.CommandBarItem82.Id = 32
        Me.CommandBarItem82.ImageIndex = 38
        Me.CommandBarItem82.Name = "CommandBarItem82"
        '
        'CommandBarItem83
        '
        Me.CommandBarItem83.Caption = "&Send to Back"
        Me.CommandBarItem83.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SendToBack
        Me.CommandBarItem83.Enabled = False
        Me.CommandBarItem83.Hint = "Move the selected controls to the back"
        Me.CommandBarItem83.Id = 33
        Me.CommandBarItem83.ImageIndex = 39
        Me.CommandBarItem83.Name = "CommandBarItem83"
        '
        'CommandBarItem84
        '
        Me.CommandBarItem84.Caption = "&New"
        Me.CommandBarItem84.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReport
        Me.CommandBarItem84.Hint = "Create a new blank report"
        Me.CommandBarItem84.Id = 34
        Me.CommandBarItem84.ImageIndex = 9
        Me.CommandBarItem84.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.CommandBarItem84.Name = "CommandBarItem84"
        '
        'CommandBarItem85
        '
        Me.CommandBarItem85.Caption = "&Open..."
        Me.CommandBarItem85.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.OpenFile
        Me.CommandBarItem85.Hint = "Open a report"
        Me.CommandBarItem85.Id = 35
        Me.CommandBarItem85.ImageIndex = 10
        Me.CommandBarItem85.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.CommandBarItem85.Name = "CommandBarItem85"
        '
        'CommandBarItem86
        '
        Me.CommandBarItem86.Caption = "&Save"
        Me.CommandBarItem86.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFile
        Me.CommandBarItem86.Enabled = False
        Me.CommandBarItem86.Hint = "Save the report"
        Me.CommandBarItem86.Id = 36
        Me.CommandBarItem86.ImageIndex = 11
        Me.CommandBarItem86.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.CommandBarItem86.Name = "CommandBarItem86"
        '
        'CommandBarItem87
        '
        Me.CommandBarItem87.Caption = "Cu&t"
        Me.CommandBarItem87.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Cut
        Me.CommandBarItem87.Enabled = False
        Me.CommandBarItem87.Hint = "Delete the control and copy it to the clipboard"
        Me.CommandBarItem87.Id = 37
        Me.CommandBarItem87.ImageIndex = 12
        Me.CommandBarItem87.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys))
        Me.CommandBarItem87.Name = "CommandBarItem87"
        '
        'CommandBarItem88
        '
        Me.CommandBarItem88.Caption = "&Copy"
        Me.CommandBarItem88.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Copy
        Me.CommandBarItem88.Enabled = False
        Me.CommandBarItem88.Hint = "Copy the control to the clipboard"
        Me.CommandBarItem88.Id = 38
        Me.CommandBarItem88.ImageIndex = 13
        Me.CommandBarItem88.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys))
        Me.CommandBarItem88.Name = "CommandBarItem88"
        '
        'CommandBarItem89
        '
        Me.CommandBarItem89.Caption = "&Paste"
        Me.CommandBarItem89.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Paste
        Me.CommandBarItem89.Enabled = False
        Me.CommandBarItem89.Hint = "Add the control from the clipboard"
        Me.CommandBarItem89.Id = 39
        Me.CommandBarItem89.ImageIndex = 14
        Me.CommandBarItem89.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys))
        Me.CommandBarItem89.Name = "CommandBarItem89"
        '
        'CommandBarItem90
        '
        Me.CommandBarItem90.Caption = "&Undo"
        Me.CommandBarItem90.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Undo
        Me.CommandBarItem90.Enabled = False
        Me.CommandBarItem90.Hint = "Undo the last operation"
        Me.CommandBarItem90.Id = 40
        Me.CommandBarItem90.ImageIndex = 15
        Me.CommandBarItem90.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.CommandBarItem90.Name = "CommandBarItem90"
        '
        'CommandBarItem91
        '
        Me.CommandBarItem91.Caption = "&Redo"
        Me.CommandBarItem91.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Redo
        Me.CommandBarItem91.Enabled = False
        Me.CommandBarItem91.Hint = "Redo the last operation"
        Me.CommandBarItem91.Id = 41
        Me.CommandBarItem91.ImageIndex = 16
        Me.CommandBarItem91.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys))
        Me.CommandBarItem91.Name = "CommandBarItem91"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 42
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Width = 32
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&File"
        Me.BarSubItem1.Id = 43
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem84), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem92), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem85), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem86, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem93), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem97), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem101), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem94, True)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "&Edit"
        Me.BarSubItem2.Id = 44
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem90, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem91), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem87, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem88), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem89), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem95), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem96, True)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "&View"
        Me.BarSubItem3.Id = 45
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarReportTabButtonsListItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem5, True)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarReportTabButtonsListItem1
        '
        Me.BarReportTabButtonsListItem1.Caption = "Tab Buttons"
        Me.BarReportTabButtonsListItem1.Id = 46
        Me.BarReportTabButtonsListItem1.Name = "BarReportTabButtonsListItem1"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "&Toolbars"
        Me.BarSubItem4.Id = 47
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.XrBarToolbarsListItem1)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'XrBarToolbarsListItem1
        '
        Me.XrBarToolbarsListItem1.Caption = "&Toolbars"
        Me.XrBarToolbarsListItem1.Id = 48
        Me.XrBarToolbarsListItem1.Name = "XrBarToolbarsListItem1"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "&Windows"
        Me.BarSubItem5.Id = 49
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarDockPanelsListItem2)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'BarDockPanelsListItem2
        '
        Me.BarDockPanelsListItem2.Caption = "&Windows"
        Me.BarDockPanelsListItem2.Id = 50
        Me.BarDockPanelsListItem2.Name = "BarDockPanelsListItem2"
        Me.BarDockPanelsListItem2.ShowCustomizationItem = False
        Me.BarDockPanelsListItem2.ShowDockPanels = True
        Me.BarDockPanelsListItem2.ShowToolbars = False
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Fo&rmat"
        Me.BarSubItem6.Id = 51
        Me.BarSubItem6.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandColorBarItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandColorBarItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem7, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem8), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem9, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem11, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem13, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem14, True)})
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "&Font"
        Me.BarSubItem7.Id = 52
        Me.BarSubItem7.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem54, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem55), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem56)})
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "&Justify"
        Me.BarSubItem8.Id = 53
        Me.BarSubItem8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem57, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem58), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem59), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem60)})
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "&Align"
        Me.BarSubItem9.Id = 54
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem62, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem63), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem64), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem65, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem66), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem67), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem61, True)})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "&Make Same Size"
        Me.BarSubItem10.Id = 55
        Me.BarSubItem10.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem68, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem69), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem70), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem71)})
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'BarSubItem11
        '
        Me.BarSubItem11.Caption = "&Horizontal Spacing"
        Me.BarSubItem11.Id = 56
        Me.BarSubItem11.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem72, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem73), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem74), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem75)})
        Me.BarSubItem11.Name = "BarSubItem11"
        '
        'BarSubItem12
        '
        Me.BarSubItem12.Caption = "&Vertical Spacing"
        Me.BarSubItem12.Id = 57
        Me.BarSubItem12.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem76, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem77), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem78), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem79)})
        Me.BarSubItem12.Name = "BarSubItem12"
        '
        'BarSubItem13
        '
        Me.BarSubItem13.Caption = "&Center in Form"
        Me.BarSubItem13.Id = 58
        Me.BarSubItem13.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem80, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem81)})
        Me.BarSubItem13.Name = "BarSubItem13"
        '
        'BarSubItem14
        '
        Me.BarSubItem14.Caption = "&Order"
        Me.BarSubItem14.Id = 59
        Me.BarSubItem14.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem82, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem83)})
        Me.BarSubItem14.Name = "BarSubItem14"
        '
        'CommandBarItem92
        '
        Me.CommandBarItem92.Caption = "New via &Wizard..."
        Me.CommandBarItem92.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReportWizard
        Me.CommandBarItem92.Glyph = CType(resources.GetObject("CommandBarItem92.Glyph"), System.Drawing.Image)
        Me.CommandBarItem92.Hint = "Create a new report using the Wizard"
        Me.CommandBarItem92.Id = 60
        Me.CommandBarItem92.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys))
        Me.CommandBarItem92.Name = "CommandBarItem92"
        '
        'CommandBarItem93
        '
        Me.CommandBarItem93.Caption = "Save &As..."
        Me.CommandBarItem93.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFileAs
        Me.CommandBarItem93.Enabled = False
        Me.CommandBarItem93.Hint = "Save the report with a new name"
        Me.CommandBarItem93.Id = 61
        Me.CommandBarItem93.Name = "CommandBarItem93"
        '
        'CommandBarItem94
        '
        Me.CommandBarItem94.Caption = "E&xit"
        Me.CommandBarItem94.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Exit
        Me.CommandBarItem94.Hint = "Close the designer"
        Me.CommandBarItem94.Id = 62
        Me.CommandBarItem94.Name = "CommandBarItem94"
        '
        'CommandBarItem95
        '
        Me.CommandBarItem95.Caption = "&Delete"
        Me.CommandBarItem95.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Delete
        Me.CommandBarItem95.Enabled = False
        Me.CommandBarItem95.Hint = "Delete the control"
        Me.CommandBarItem95.Id = 63
        Me.CommandBarItem95.Name = "CommandBarItem95"
        '
        'CommandBarItem96
        '
        Me.CommandBarItem96.Caption = "Select &All"
        Me.CommandBarItem96.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SelectAll
        Me.CommandBarItem96.Enabled = False
        Me.CommandBarItem96.Hint = "Select all the controls in the document"
        Me.CommandBarItem96.Id = 64
        Me.CommandBarItem96.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.CommandBarItem96.Name = "CommandBarItem96"
        '
        'CommandBarItem97
        '
        Me.CommandBarItem97.Caption = "Save A&ll"
        Me.CommandBarItem97.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveAll
        Me.CommandBarItem97.Enabled = False
        Me.CommandBarItem97.Hint = "Save all reports"
        Me.CommandBarItem97.Id = 65
        Me.CommandBarItem97.ImageIndex = 40
        Me.CommandBarItem97.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys))
        Me.CommandBarItem97.Name = "CommandBarItem97"
        '
        'BarSubItem15
        '
        Me.BarSubItem15.Caption = "&Window"
        Me.BarSubItem15.Id = 66
        Me.BarSubItem15.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem98), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem99), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem100), New DevExpress.XtraBars.LinkPersistInfo(Me.BarMdiChildrenListItem1, True)})
        Me.BarSubItem15.Name = "BarSubItem15"
        '
        'CommandBarCheckItem1
        '
        Me.CommandBarCheckItem1.Caption = "&Tabbed Interface"
        Me.CommandBarCheckItem1.Checked = True
        Me.CommandBarCheckItem1.CheckedCommand = DevExpress.XtraReports.UserDesigner.ReportCommand.ShowTabbedInterface
        Me.CommandBarCheckItem1.Enabled = False
        Me.CommandBarCheckItem1.Hint = "Switch between tabbed and window MDI layout modes"
        Me.CommandBarCheckItem1.Id = 67
        Me.CommandBarCheckItem1.Name = "CommandBarCheckItem1"
        Me.CommandBarCheckItem1.UncheckedCommand = DevExpress.XtraReports.UserDesigner.ReportCommand.ShowWindowInterface
        '
        'CommandBarItem98
        '
        Me.CommandBarItem98.Caption = "&Cascade"
        Me.CommandBarItem98.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.MdiCascade
        Me.CommandBarItem98.Enabled = False
        Me.CommandBarItem98.Hint = "Arrange all open documents cascaded, so that they overlap each other"
        Me.CommandBarItem98.Id = 68
        Me.CommandBarItem98.ImageIndex = 41
        Me.CommandBarItem98.Name = "CommandBarItem98"
        '
        'CommandBarItem99
        '
        Me.CommandBarItem99.Caption = "Tile &Horizontal"
        Me.CommandBarItem99.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.MdiTileHorizontal
        Me.CommandBarItem99.Enabled = False
        Me.CommandBarItem99.Hint = "Arrange all open documents from top to bottom"
        Me.CommandBarItem99.Id = 69
        Me.CommandBarItem99.ImageIndex = 42
        Me.CommandBarItem99.Name = "CommandBarItem99"
        '
        'CommandBarItem100
        '
        Me.CommandBarItem100.Caption = "Tile &Vertical"
        Me.CommandBarItem100.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.MdiTileVertical
        Me.CommandBarItem100.Enabled = False
        Me.CommandBarItem100.Hint = "Arrange all open documents from left to right"
        Me.CommandBarItem100.Id = 70
        Me.CommandBarItem100.ImageIndex = 43
        Me.CommandBarItem100.Name = "CommandBarItem100"
        '
        'BarMdiChildrenListItem1
        '
        Me.BarMdiChildrenListItem1.Caption = "Windows"
        Me.BarMdiChildrenListItem1.Id = 71
        Me.BarMdiChildrenListItem1.Name = "BarMdiChildrenListItem1"
        '
        'CommandBarItem101
        '
        Me.CommandBarItem101.Caption = "&Close"
        Me.CommandBarItem101.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Close
        Me.CommandBarItem101.Enabled = False
        Me.CommandBarItem101.Hint = "Close the report"
        Me.CommandBarItem101.Id = 72
        Me.CommandBarItem101.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.CommandBarItem101.Name = "CommandBarItem101"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Zoom Toolbar"
        Me.Bar1.DockCol = 1
        Me.Bar1.DockRow = 2
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem102), New DevExpress.XtraBars.LinkPersistInfo(Me.XrZoomBarEditItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.CommandBarItem103)})
        Me.Bar1.Text = "Zoom Toolbar"
        '
        'CommandBarItem102
        '
        Me.CommandBarItem102.Caption = "Zoom Out"
        Me.CommandBarItem102.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomOut
        Me.CommandBarItem102.Enabled = False
        Me.CommandBarItem102.Hint = "Zoom out the design surface"
        Me.CommandBarItem102.Id = 73
        Me.CommandBarItem102.ImageIndex = 44
        Me.CommandBarItem102.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Subtract), System.Windows.Forms.Keys))
        Me.CommandBarItem102.Name = "CommandBarItem102"
        '
        'XrZoomBarEditItem1
        '
        Me.XrZoomBarEditItem1.Caption = "Zoom"
        Me.XrZoomBarEditItem1.Edit = Me.DesignRepositoryItemComboBox3
        Me.XrZoomBarEditItem1.Enabled = False
        Me.XrZoomBarEditItem1.Hint = "Select or input the zoom factor"
        Me.XrZoomBarEditItem1.Id = 74
        Me.XrZoomBarEditItem1.Name = "XrZoomBarEditItem1"
        Me.XrZoomBarEditItem1.Width = 70
        '
        'DesignRepositoryItemComboBox3
        '
        Me.DesignRepositoryItemComboBox3.AutoComplete = False
        Me.DesignRepositoryItemComboBox3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DesignRepositoryItemComboBox3.Name = "DesignRepositoryItemComboBox3"
        Me.DesignRepositoryItemComboBox3.UseParentBackground = True
        '
        'CommandBarItem103
        '
        Me.CommandBarItem103.Caption = "Zoom In"
        Me.CommandBarItem103.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomIn
        Me.CommandBarItem103.Enabled = False
        Me.CommandBarItem103.Hint = "Zoom in the design surface"
        Me.CommandBarItem103.Id = 75
        Me.CommandBarItem103.ImageIndex = 45
        Me.CommandBarItem103.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Add), System.Windows.Forms.Keys))
        Me.CommandBarItem103.Name = "CommandBarItem103"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Toolbox"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Left
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.Text = "Standard Controls"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(707, 371)
        Me.Controls.Add(Me.XrDesignPanel1)
        Me.Controls.Add(Me.XtraLayoutOptions1)
        Me.Controls.Add(Me.XtraScrollableControl1)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.XtraUserControl1)
        Me.Controls.Add(Me.panelContainer3)
        Me.Controls.Add(Me.ToolBoxDockPanel1)
        Me.Controls.Add(Me.panelContainer1)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IsMdiContainer = True
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        CType(Me.XtraTabbedMdiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrDesignRibbonController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecentlyUsedItemsComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DesignRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApplicationMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrDesignPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrDesignDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FieldListDockPanel1.ResumeLayout(False)
        Me.PropertyGridDockPanel1.ResumeLayout(False)
        Me.ReportExplorerDockPanel1.ResumeLayout(False)
        Me.ToolBoxDockPanel1.ResumeLayout(False)
        Me.GroupAndSortDockPanel1.ResumeLayout(False)
        Me.ErrorListDockPanel1.ResumeLayout(False)
        Me.panelContainer1.ResumeLayout(False)
        Me.panelContainer2.ResumeLayout(False)
        Me.panelContainer3.ResumeLayout(False)
        CType(Me.XrDesignBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecentlyUsedItemsComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DesignRepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DesignRepositoryItemComboBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
