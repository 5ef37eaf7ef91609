<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
      Dim GridEX_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
      Dim GridEX_DesignTimeLayout_Reference_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim MultiColumnCombo2_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim CheckedComboBox2_DesignTimeLayout_Reference_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim MultiColumnCombo3_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim CheckedComboBox3_DesignTimeLayout_Reference_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim CheckedComboBox4_DesignTimeLayout_Reference_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Dim MultiColumnCombo4_DesignTimeLayout_Reference_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
      Me.GridEXExporter1 = New Janus.Windows.GridEX.Export.GridEXExporter
      Me.ButtonBar1 = New Janus.Windows.ButtonBar.ButtonBar
      Me.ButtonBar2 = New Janus.Windows.ButtonBar.ButtonBar
      Me.CalendarCombo1 = New Janus.Windows.CalendarCombo.CalendarCombo
      Me.CalendarCombo2 = New Janus.Windows.CalendarCombo.CalendarCombo
      Me.VisualStyleManager1 = New Janus.Windows.Common.VisualStyleManager
      Me.JanusSuperTip1 = New Janus.Windows.Common.JanusSuperTip
      Me.VisualStyleManager2 = New Janus.Windows.Common.VisualStyleManager
      Me.JanusSuperTip2 = New Janus.Windows.Common.JanusSuperTip
      Me.ExplorerBar1 = New Janus.Windows.ExplorerBar.ExplorerBar
      Me.EditBox1 = New Janus.Windows.GridEX.EditControls.EditBox
      Me.ExplorerBar2 = New Janus.Windows.ExplorerBar.ExplorerBar
      Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor
      Me.FilterEditor2 = New Janus.Windows.FilterEditor.FilterEditor
      Me.ValueListUpDown1 = New Janus.Windows.GridEX.EditControls.ValueListUpDown
      Me.GridEX1 = New Janus.Windows.GridEX.GridEX
      Me.NumericEditBox1 = New Janus.Windows.GridEX.EditControls.NumericEditBox
      Me.MaskedEditBox1 = New Janus.Windows.GridEX.EditControls.MaskedEditBox
      Me.MultiColumnCombo1 = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
      Me.IntegerUpDown1 = New Janus.Windows.GridEX.EditControls.IntegerUpDown
      Me.GridEXExporter2 = New Janus.Windows.GridEX.Export.GridEXExporter
      Me.CheckedComboBox1 = New Janus.Windows.GridEX.EditControls.CheckedComboBox
      Me.GridEXPrintDocument1 = New Janus.Windows.GridEX.GridEXPrintDocument
      Me.GridEXFieldChooserControl1 = New Janus.Windows.GridEX.GridEXFieldChooserControl
      Me.ValueListUpDown2 = New Janus.Windows.GridEX.EditControls.ValueListUpDown
      Me.GridEX2 = New Janus.Windows.GridEX.GridEX
      Me.NumericEditBox2 = New Janus.Windows.GridEX.EditControls.NumericEditBox
      Me.MaskedEditBox2 = New Janus.Windows.GridEX.EditControls.MaskedEditBox
      Me.EditBox2 = New Janus.Windows.GridEX.EditControls.EditBox
      Me.MultiColumnCombo2 = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
      Me.IntegerUpDown2 = New Janus.Windows.GridEX.EditControls.IntegerUpDown
      Me.GridEXExporter3 = New Janus.Windows.GridEX.Export.GridEXExporter
      Me.CheckedComboBox2 = New Janus.Windows.GridEX.EditControls.CheckedComboBox
      Me.GridEXPrintDocument2 = New Janus.Windows.GridEX.GridEXPrintDocument
      Me.GridEXFieldChooserControl2 = New Janus.Windows.GridEX.GridEXFieldChooserControl
      Me.ValueListUpDown3 = New Janus.Windows.GridEX.EditControls.ValueListUpDown
      Me.GridEX3 = New Janus.Windows.GridEX.GridEX
      Me.NumericEditBox3 = New Janus.Windows.GridEX.EditControls.NumericEditBox
      Me.MaskedEditBox3 = New Janus.Windows.GridEX.EditControls.MaskedEditBox
      Me.EditBox3 = New Janus.Windows.GridEX.EditControls.EditBox
      Me.MultiColumnCombo3 = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
      Me.IntegerUpDown3 = New Janus.Windows.GridEX.EditControls.IntegerUpDown
      Me.GridEXExporter4 = New Janus.Windows.GridEX.Export.GridEXExporter
      Me.CheckedComboBox3 = New Janus.Windows.GridEX.EditControls.CheckedComboBox
      Me.RibbonStatusBar1 = New Janus.Windows.Ribbon.RibbonStatusBar
      Me.RibbonContextMenu1 = New Janus.Windows.Ribbon.RibbonContextMenu
      Me.Ribbon1 = New Janus.Windows.Ribbon.Ribbon
      Me.RibbonTab1 = New Janus.Windows.Ribbon.RibbonTab
      Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner
      Me.RibbonStatusBar2 = New Janus.Windows.Ribbon.RibbonStatusBar
      Me.RibbonContextMenu2 = New Janus.Windows.Ribbon.RibbonContextMenu
      Me.Ribbon2 = New Janus.Windows.Ribbon.Ribbon
      Me.RibbonTab2 = New Janus.Windows.Ribbon.RibbonTab
      Me.OfficeFormAdorner2 = New Janus.Windows.Ribbon.OfficeFormAdorner
      Me.SchedulePrintDocument1 = New Janus.Windows.Schedule.SchedulePrintDocument
      Me.Calendar1 = New Janus.Windows.Schedule.Calendar
      Me.Schedule1 = New Janus.Windows.Schedule.Schedule
      Me.SchedulePrintDocument2 = New Janus.Windows.Schedule.SchedulePrintDocument
      Me.Calendar2 = New Janus.Windows.Schedule.Calendar
      Me.Schedule2 = New Janus.Windows.Schedule.Schedule
      Me.MaskedEditBox4 = New Janus.Windows.GridEX.EditControls.MaskedEditBox
      Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton
      Me.UiComboBox1 = New Janus.Windows.EditControls.UIComboBox
      Me.CalendarCombo3 = New Janus.Windows.CalendarCombo.CalendarCombo
      Me.CheckedComboBox4 = New Janus.Windows.GridEX.EditControls.CheckedComboBox
      Me.EditBox4 = New Janus.Windows.GridEX.EditControls.EditBox
      Me.GridEX4 = New Janus.Windows.GridEX.GridEX
      Me.GridEXFieldChooserControl3 = New Janus.Windows.GridEX.GridEXFieldChooserControl
      Me.IntegerUpDown4 = New Janus.Windows.GridEX.EditControls.IntegerUpDown
      Me.MaskedEditBox5 = New Janus.Windows.GridEX.EditControls.MaskedEditBox
      Me.MultiColumnCombo4 = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
      Me.NumericEditBox4 = New Janus.Windows.GridEX.EditControls.NumericEditBox
      Me.UiButton1 = New Janus.Windows.EditControls.UIButton
      Me.UiCheckBox1 = New Janus.Windows.EditControls.UICheckBox
      Me.UiColorButton2 = New Janus.Windows.EditControls.UIColorButton
      Me.UiColorPicker1 = New Janus.Windows.EditControls.UIColorPicker
      Me.UiComboBox2 = New Janus.Windows.EditControls.UIComboBox
      Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
      Me.UiPager1 = New Janus.Windows.UI.Dock.UIPager
      Me.UiProgressBar1 = New Janus.Windows.EditControls.UIProgressBar
      Me.UiRadioButton1 = New Janus.Windows.EditControls.UIRadioButton
      Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
      Me.UiTrackBar1 = New Janus.Windows.EditControls.UITrackBar
      Me.ValueListUpDown4 = New Janus.Windows.GridEX.EditControls.ValueListUpDown
      CType(Me.ButtonBar1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ButtonBar2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.ExplorerBar1.SuspendLayout()
      CType(Me.ExplorerBar2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.MultiColumnCombo1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.GridEX2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.MultiColumnCombo2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.GridEX3, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.MultiColumnCombo3, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Ribbon2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.OfficeFormAdorner2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Calendar1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Schedule1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Calendar2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Schedule2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.GridEX4, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.MultiColumnCombo4, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'ButtonBar1
      '
      Me.ButtonBar1.Location = New System.Drawing.Point(202, 148)
      Me.ButtonBar1.Name = "ButtonBar1"
      Me.ButtonBar1.Size = New System.Drawing.Size(75, 23)
      Me.ButtonBar1.TabIndex = 0
      Me.ButtonBar1.Text = "ButtonBar1"
      '
      'ButtonBar2
      '
      Me.ButtonBar2.Location = New System.Drawing.Point(202, 208)
      Me.ButtonBar2.Name = "ButtonBar2"
      Me.ButtonBar2.Size = New System.Drawing.Size(75, 23)
      Me.ButtonBar2.TabIndex = 1
      Me.ButtonBar2.Text = "ButtonBar2"
      '
      'CalendarCombo1
      '
      Me.CalendarCombo1.Location = New System.Drawing.Point(125, 117)
      Me.CalendarCombo1.Name = "CalendarCombo1"
      Me.CalendarCombo1.Size = New System.Drawing.Size(200, 21)
      Me.CalendarCombo1.TabIndex = 2
      '
      'CalendarCombo2
      '
      Me.CalendarCombo2.Location = New System.Drawing.Point(72, 208)
      Me.CalendarCombo2.Name = "CalendarCombo2"
      Me.CalendarCombo2.Size = New System.Drawing.Size(200, 21)
      Me.CalendarCombo2.TabIndex = 3
      '
      'JanusSuperTip1
      '
      Me.JanusSuperTip1.AutoPopDelay = 2000
      Me.JanusSuperTip1.ImageList = Nothing
      '
      'JanusSuperTip2
      '
      Me.JanusSuperTip2.AutoPopDelay = 2000
      Me.JanusSuperTip2.ImageList = Nothing
      '
      'ExplorerBar1
      '
      Me.ExplorerBar1.Controls.Add(Me.EditBox1)
      Me.ExplorerBar1.Location = New System.Drawing.Point(192, 342)
      Me.ExplorerBar1.Name = "ExplorerBar1"
      Me.ExplorerBar1.Size = New System.Drawing.Size(75, 23)
      Me.ExplorerBar1.TabIndex = 4
      '
      'EditBox1
      '
      Me.EditBox1.Location = New System.Drawing.Point(21, 4)
      Me.EditBox1.Name = "EditBox1"
      Me.EditBox1.Size = New System.Drawing.Size(100, 21)
      Me.EditBox1.TabIndex = 2
      '
      'ExplorerBar2
      '
      Me.ExplorerBar2.Location = New System.Drawing.Point(125, 286)
      Me.ExplorerBar2.Name = "ExplorerBar2"
      Me.ExplorerBar2.Size = New System.Drawing.Size(75, 23)
      Me.ExplorerBar2.TabIndex = 5
      '
      'FilterEditor1
      '
      Me.FilterEditor1.BackColor = System.Drawing.Color.Transparent
      Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
      Me.FilterEditor1.Location = New System.Drawing.Point(321, 208)
      Me.FilterEditor1.MinSize = New System.Drawing.Size(0, 0)
      Me.FilterEditor1.Name = "FilterEditor1"
      Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Both
      Me.FilterEditor1.ScrollStep = 15
      Me.FilterEditor1.Size = New System.Drawing.Size(200, 100)
      '
      'FilterEditor2
      '
      Me.FilterEditor2.BackColor = System.Drawing.Color.Transparent
      Me.FilterEditor2.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
      Me.FilterEditor2.Location = New System.Drawing.Point(390, 361)
      Me.FilterEditor2.MinSize = New System.Drawing.Size(0, 0)
      Me.FilterEditor2.Name = "FilterEditor2"
      Me.FilterEditor2.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Both
      Me.FilterEditor2.ScrollStep = 15
      Me.FilterEditor2.Size = New System.Drawing.Size(200, 100)
      '
      'ValueListUpDown1
      '
      Me.ValueListUpDown1.Location = New System.Drawing.Point(213, 440)
      Me.ValueListUpDown1.Name = "ValueListUpDown1"
      Me.ValueListUpDown1.Size = New System.Drawing.Size(100, 21)
      Me.ValueListUpDown1.TabIndex = 8
      '
      'GridEX1
      '
      Me.GridEX1.Location = New System.Drawing.Point(495, -148)
      Me.GridEX1.Name = "GridEX1"
      Me.GridEX1.Size = New System.Drawing.Size(400, 376)
      Me.GridEX1.TabIndex = 9
      '
      'NumericEditBox1
      '
      Me.NumericEditBox1.Location = New System.Drawing.Point(358, 267)
      Me.NumericEditBox1.Name = "NumericEditBox1"
      Me.NumericEditBox1.Size = New System.Drawing.Size(100, 21)
      Me.NumericEditBox1.TabIndex = 10
      Me.NumericEditBox1.Text = "0.00"
      Me.NumericEditBox1.Value = New Decimal(New Integer() {0, 0, 0, 0})
      '
      'MaskedEditBox1
      '
      Me.MaskedEditBox1.Location = New System.Drawing.Point(422, 411)
      Me.MaskedEditBox1.Name = "MaskedEditBox1"
      Me.MaskedEditBox1.Size = New System.Drawing.Size(100, 21)
      Me.MaskedEditBox1.TabIndex = 11
      '
      'MultiColumnCombo1
      '
      GridEX_DesignTimeLayout.LayoutString = resources.GetString("MultiColumnCombo1_DesignTimeLayout.LayoutString")
      Me.MultiColumnCombo1.DesignTimeLayout = GridEX_DesignTimeLayout
      Me.MultiColumnCombo1.Location = New System.Drawing.Point(116, 440)
      Me.MultiColumnCombo1.Name = "MultiColumnCombo1"
      Me.MultiColumnCombo1.SelectedIndex = -1
      Me.MultiColumnCombo1.SelectedItem = Nothing
      Me.MultiColumnCombo1.Size = New System.Drawing.Size(100, 21)
      Me.MultiColumnCombo1.TabIndex = 12
      '
      'IntegerUpDown1
      '
      Me.IntegerUpDown1.Location = New System.Drawing.Point(37, 381)
      Me.IntegerUpDown1.Name = "IntegerUpDown1"
      Me.IntegerUpDown1.Size = New System.Drawing.Size(100, 21)
      Me.IntegerUpDown1.TabIndex = 13
      '
      'CheckedComboBox1
      '
      GridEX_DesignTimeLayout_Reference_0.LayoutString = resources.GetString("CheckedComboBox1_DesignTimeLayout.LayoutString")
      Me.CheckedComboBox1.DesignTimeLayout = GridEX_DesignTimeLayout_Reference_0
      Me.CheckedComboBox1.Location = New System.Drawing.Point(321, 502)
      Me.CheckedComboBox1.Name = "CheckedComboBox1"
      Me.CheckedComboBox1.SaveSettings = False
      Me.CheckedComboBox1.Size = New System.Drawing.Size(100, 21)
      Me.CheckedComboBox1.TabIndex = 14
      Me.CheckedComboBox1.ValuesDataMember = Nothing
      '
      'GridEXFieldChooserControl1
      '
      Me.GridEXFieldChooserControl1.Location = New System.Drawing.Point(72, 502)
      Me.GridEXFieldChooserControl1.Name = "GridEXFieldChooserControl1"
      Me.GridEXFieldChooserControl1.Size = New System.Drawing.Size(75, 23)
      Me.GridEXFieldChooserControl1.TabIndex = 15
      Me.GridEXFieldChooserControl1.Text = "GridEXFieldChooserControl1"
      '
      'ValueListUpDown2
      '
      Me.ValueListUpDown2.Location = New System.Drawing.Point(230, 502)
      Me.ValueListUpDown2.Name = "ValueListUpDown2"
      Me.ValueListUpDown2.Size = New System.Drawing.Size(100, 21)
      Me.ValueListUpDown2.TabIndex = 16
      '
      'GridEX2
      '
      Me.GridEX2.Location = New System.Drawing.Point(88, 323)
      Me.GridEX2.Name = "GridEX2"
      Me.GridEX2.Size = New System.Drawing.Size(400, 376)
      Me.GridEX2.TabIndex = 17
      '
      'NumericEditBox2
      '
      Me.NumericEditBox2.Location = New System.Drawing.Point(88, 117)
      Me.NumericEditBox2.Name = "NumericEditBox2"
      Me.NumericEditBox2.Size = New System.Drawing.Size(100, 21)
      Me.NumericEditBox2.TabIndex = 18
      Me.NumericEditBox2.Text = "0.00"
      Me.NumericEditBox2.Value = New Decimal(New Integer() {0, 0, 0, 0})
      '
      'MaskedEditBox2
      '
      Me.MaskedEditBox2.Location = New System.Drawing.Point(585, 335)
      Me.MaskedEditBox2.Name = "MaskedEditBox2"
      Me.MaskedEditBox2.Size = New System.Drawing.Size(100, 21)
      Me.MaskedEditBox2.TabIndex = 19
      '
      'EditBox2
      '
      Me.EditBox2.Location = New System.Drawing.Point(489, 411)
      Me.EditBox2.Name = "EditBox2"
      Me.EditBox2.Size = New System.Drawing.Size(100, 21)
      Me.EditBox2.TabIndex = 20
      '
      'MultiColumnCombo2
      '
      MultiColumnCombo2_DesignTimeLayout.LayoutString = resources.GetString("MultiColumnCombo2_DesignTimeLayout.LayoutString")
      Me.MultiColumnCombo2.DesignTimeLayout = MultiColumnCombo2_DesignTimeLayout
      Me.MultiColumnCombo2.Location = New System.Drawing.Point(105, 60)
      Me.MultiColumnCombo2.Name = "MultiColumnCombo2"
      Me.MultiColumnCombo2.SelectedIndex = -1
      Me.MultiColumnCombo2.SelectedItem = Nothing
      Me.MultiColumnCombo2.Size = New System.Drawing.Size(100, 21)
      Me.MultiColumnCombo2.TabIndex = 21
      '
      'IntegerUpDown2
      '
      Me.IntegerUpDown2.Location = New System.Drawing.Point(230, 83)
      Me.IntegerUpDown2.Name = "IntegerUpDown2"
      Me.IntegerUpDown2.Size = New System.Drawing.Size(100, 21)
      Me.IntegerUpDown2.TabIndex = 22
      '
      'CheckedComboBox2
      '
      CheckedComboBox2_DesignTimeLayout_Reference_0.LayoutString = resources.GetString("CheckedComboBox2_DesignTimeLayout.LayoutString")
      Me.CheckedComboBox2.DesignTimeLayout = CheckedComboBox2_DesignTimeLayout_Reference_0
      Me.CheckedComboBox2.Location = New System.Drawing.Point(58, 182)
      Me.CheckedComboBox2.Name = "CheckedComboBox2"
      Me.CheckedComboBox2.SaveSettings = False
      Me.CheckedComboBox2.Size = New System.Drawing.Size(100, 21)
      Me.CheckedComboBox2.TabIndex = 23
      Me.CheckedComboBox2.ValuesDataMember = Nothing
      '
      'GridEXFieldChooserControl2
      '
      Me.GridEXFieldChooserControl2.Location = New System.Drawing.Point(37, 242)
      Me.GridEXFieldChooserControl2.Name = "GridEXFieldChooserControl2"
      Me.GridEXFieldChooserControl2.Size = New System.Drawing.Size(75, 23)
      Me.GridEXFieldChooserControl2.TabIndex = 24
      Me.GridEXFieldChooserControl2.Text = "GridEXFieldChooserControl2"
      '
      'ValueListUpDown3
      '
      Me.ValueListUpDown3.Location = New System.Drawing.Point(13, 131)
      Me.ValueListUpDown3.Name = "ValueListUpDown3"
      Me.ValueListUpDown3.Size = New System.Drawing.Size(100, 21)
      Me.ValueListUpDown3.TabIndex = 25
      '
      'GridEX3
      '
      Me.GridEX3.Location = New System.Drawing.Point(23, -273)
      Me.GridEX3.Name = "GridEX3"
      Me.GridEX3.Size = New System.Drawing.Size(400, 376)
      Me.GridEX3.TabIndex = 26
      '
      'NumericEditBox3
      '
      Me.NumericEditBox3.Location = New System.Drawing.Point(87, 244)
      Me.NumericEditBox3.Name = "NumericEditBox3"
      Me.NumericEditBox3.Size = New System.Drawing.Size(100, 21)
      Me.NumericEditBox3.TabIndex = 27
      Me.NumericEditBox3.Text = "0.00"
      Me.NumericEditBox3.Value = New Decimal(New Integer() {0, 0, 0, 0})
      '
      'MaskedEditBox3
      '
      Me.MaskedEditBox3.Location = New System.Drawing.Point(230, 267)
      Me.MaskedEditBox3.Name = "MaskedEditBox3"
      Me.MaskedEditBox3.Size = New System.Drawing.Size(100, 21)
      Me.MaskedEditBox3.TabIndex = 28
      '
      'EditBox3
      '
      Me.EditBox3.Location = New System.Drawing.Point(37, 286)
      Me.EditBox3.Name = "EditBox3"
      Me.EditBox3.Size = New System.Drawing.Size(100, 21)
      Me.EditBox3.TabIndex = 29
      '
      'MultiColumnCombo3
      '
      MultiColumnCombo3_DesignTimeLayout.LayoutString = resources.GetString("MultiColumnCombo3_DesignTimeLayout.LayoutString")
      Me.MultiColumnCombo3.DesignTimeLayout = MultiColumnCombo3_DesignTimeLayout
      Me.MultiColumnCombo3.Location = New System.Drawing.Point(224, 224)
      Me.MultiColumnCombo3.Name = "MultiColumnCombo3"
      Me.MultiColumnCombo3.SelectedIndex = -1
      Me.MultiColumnCombo3.SelectedItem = Nothing
      Me.MultiColumnCombo3.Size = New System.Drawing.Size(100, 21)
      Me.MultiColumnCombo3.TabIndex = 30
      '
      'IntegerUpDown3
      '
      Me.IntegerUpDown3.Location = New System.Drawing.Point(176, 267)
      Me.IntegerUpDown3.Name = "IntegerUpDown3"
      Me.IntegerUpDown3.Size = New System.Drawing.Size(100, 21)
      Me.IntegerUpDown3.TabIndex = 31
      '
      'CheckedComboBox3
      '
      CheckedComboBox3_DesignTimeLayout_Reference_0.LayoutString = resources.GetString("CheckedComboBox3_DesignTimeLayout.LayoutString")
      Me.CheckedComboBox3.DesignTimeLayout = CheckedComboBox3_DesignTimeLayout_Reference_0
      Me.CheckedComboBox3.Location = New System.Drawing.Point(11, 342)
      Me.CheckedComboBox3.Name = "CheckedComboBox3"
      Me.CheckedComboBox3.SaveSettings = False
      Me.CheckedComboBox3.Size = New System.Drawing.Size(100, 21)
      Me.CheckedComboBox3.TabIndex = 32
      Me.CheckedComboBox3.ValuesDataMember = Nothing
      '
      'RibbonStatusBar1
      '
      Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 516)
      Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
      Me.RibbonStatusBar1.Size = New System.Drawing.Size(916, 23)
      Me.RibbonStatusBar1.SuperTipComponent.AutoPopDelay = 2000
      Me.RibbonStatusBar1.SuperTipComponent.ImageList = Nothing
      Me.RibbonStatusBar1.TabIndex = 33
      Me.RibbonStatusBar1.Text = "RibbonStatusBar1"
      '
      'RibbonContextMenu1
      '
      Me.RibbonContextMenu1.Name = "RibbonContextMenu1"
      '
      'Ribbon1
      '
      Me.Ribbon1.BackstageMenuData = "<?xml version=""1.0"" encoding=""utf-8""?><BackstageMenu><ImageKey /><Key /><Text>F" & _
          "ile</Text></BackstageMenu>"
      Me.Ribbon1.HelpButton.Image = CType(resources.GetObject("Ribbon1.HelpButton.Image"), System.Drawing.Image)
      Me.Ribbon1.HelpButton.Key = "HelpButton"
      Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
      Me.Ribbon1.Name = "Ribbon1"
      Me.Ribbon1.Size = New System.Drawing.Size(916, 146)
      Me.Ribbon1.SuperTipComponent.AutoPopDelay = 2000
      Me.Ribbon1.SuperTipComponent.Font = New System.Drawing.Font("Tahoma", 8.25!)
      Me.Ribbon1.SuperTipComponent.ImageList = Nothing
      Me.Ribbon1.TabIndex = 34
      Me.Ribbon1.Tabs.AddRange(New Janus.Windows.Ribbon.RibbonTab() {Me.RibbonTab1})
      Me.Ribbon1.Text = ""
      '
      'RibbonTab1
      '
      Me.RibbonTab1.Key = "RibbonTab1"
      Me.RibbonTab1.Name = "RibbonTab1"
      Me.RibbonTab1.Text = "Tab 1"
      '
      'OfficeFormAdorner1
      '
      Me.OfficeFormAdorner1.Form = Me
      '
      'RibbonStatusBar2
      '
      Me.RibbonStatusBar2.Location = New System.Drawing.Point(0, 493)
      Me.RibbonStatusBar2.Name = "RibbonStatusBar2"
      Me.RibbonStatusBar2.Size = New System.Drawing.Size(916, 23)
      Me.RibbonStatusBar2.SuperTipComponent.AutoPopDelay = 2000
      Me.RibbonStatusBar2.SuperTipComponent.ImageList = Nothing
      Me.RibbonStatusBar2.TabIndex = 35
      Me.RibbonStatusBar2.Text = "RibbonStatusBar2"
      '
      'RibbonContextMenu2
      '
      Me.RibbonContextMenu2.Name = "RibbonContextMenu2"
      '
      'Ribbon2
      '
      Me.Ribbon2.BackstageMenuData = "<?xml version=""1.0"" encoding=""utf-8""?><BackstageMenu><ImageKey /><Key /><Text>F" & _
          "ile</Text></BackstageMenu>"
      Me.Ribbon2.HelpButton.Image = CType(resources.GetObject("Ribbon2.HelpButton.Image"), System.Drawing.Image)
      Me.Ribbon2.HelpButton.Key = "HelpButton"
      Me.Ribbon2.Location = New System.Drawing.Point(0, 146)
      Me.Ribbon2.Name = "Ribbon2"
      Me.Ribbon2.Size = New System.Drawing.Size(916, 146)
      Me.Ribbon2.SuperTipComponent.AutoPopDelay = 2000
      Me.Ribbon2.SuperTipComponent.Font = New System.Drawing.Font("Tahoma", 8.25!)
      Me.Ribbon2.SuperTipComponent.ImageList = Nothing
      Me.Ribbon2.TabIndex = 36
      Me.Ribbon2.Tabs.AddRange(New Janus.Windows.Ribbon.RibbonTab() {Me.RibbonTab2})
      Me.Ribbon2.Text = ""
      '
      'RibbonTab2
      '
      Me.RibbonTab2.Key = "RibbonTab2"
      Me.RibbonTab2.Name = "RibbonTab2"
      Me.RibbonTab2.Text = "Tab 1"
      '
      'OfficeFormAdorner2
      '
      Me.OfficeFormAdorner2.Form = Me
      '
      'Calendar1
      '
      Me.Calendar1.Location = New System.Drawing.Point(58, 295)
      Me.Calendar1.Name = "Calendar1"
      Me.Calendar1.Size = New System.Drawing.Size(148, 136)
      Me.Calendar1.TabIndex = 37
      '
      'Schedule1
      '
      Me.Schedule1.Location = New System.Drawing.Point(72, 260)
      Me.Schedule1.Name = "Schedule1"
      Me.Schedule1.Size = New System.Drawing.Size(200, 200)
      Me.Schedule1.TabIndex = 38
      Me.Schedule1.VerticalScrollPosition = 16
      '
      'Calendar2
      '
      Me.Calendar2.Location = New System.Drawing.Point(236, 440)
      Me.Calendar2.Name = "Calendar2"
      Me.Calendar2.Size = New System.Drawing.Size(148, 136)
      Me.Calendar2.TabIndex = 39
      '
      'Schedule2
      '
      Me.Schedule2.Location = New System.Drawing.Point(529, 439)
      Me.Schedule2.Name = "Schedule2"
      Me.Schedule2.Size = New System.Drawing.Size(200, 200)
      Me.Schedule2.TabIndex = 40
      Me.Schedule2.VerticalScrollPosition = 16
      '
      'MaskedEditBox4
      '
      Me.MaskedEditBox4.Location = New System.Drawing.Point(0, 454)
      Me.MaskedEditBox4.Name = "MaskedEditBox4"
      Me.MaskedEditBox4.Size = New System.Drawing.Size(100, 21)
      Me.MaskedEditBox4.TabIndex = 41
      '
      'UiColorButton1
      '
      Me.UiColorButton1.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
      Me.UiColorButton1.ColorPicker.Location = New System.Drawing.Point(0, 0)
      Me.UiColorButton1.ColorPicker.Name = ""
      Me.UiColorButton1.ColorPicker.Size = New System.Drawing.Size(100, 100)
      Me.UiColorButton1.ColorPicker.TabIndex = 0
      Me.UiColorButton1.Location = New System.Drawing.Point(87, 378)
      Me.UiColorButton1.Name = "UiColorButton1"
      Me.UiColorButton1.Size = New System.Drawing.Size(75, 23)
      Me.UiColorButton1.TabIndex = 42
      Me.UiColorButton1.Text = "UiColorButton1"
      '
      'UiComboBox1
      '
      Me.UiComboBox1.Location = New System.Drawing.Point(-23, -15)
      Me.UiComboBox1.Name = "UiComboBox1"
      Me.UiComboBox1.Size = New System.Drawing.Size(103, 21)
      Me.UiComboBox1.TabIndex = 43
      Me.UiComboBox1.Text = "UiComboBox1"
      '
      'CalendarCombo3
      '
      Me.CalendarCombo3.Location = New System.Drawing.Point(-23, -15)
      Me.CalendarCombo3.Name = "CalendarCombo3"
      Me.CalendarCombo3.Size = New System.Drawing.Size(200, 21)
      Me.CalendarCombo3.TabIndex = 44
      '
      'CheckedComboBox4
      '
      CheckedComboBox4_DesignTimeLayout_Reference_0.LayoutString = resources.GetString("CheckedComboBox4_DesignTimeLayout.LayoutString")
      Me.CheckedComboBox4.DesignTimeLayout = CheckedComboBox4_DesignTimeLayout_Reference_0
      Me.CheckedComboBox4.Location = New System.Drawing.Point(-23, -15)
      Me.CheckedComboBox4.Name = "CheckedComboBox4"
      Me.CheckedComboBox4.SaveSettings = False
      Me.CheckedComboBox4.Size = New System.Drawing.Size(100, 21)
      Me.CheckedComboBox4.TabIndex = 45
      Me.CheckedComboBox4.ValuesDataMember = Nothing
      '
      'EditBox4
      '
      Me.EditBox4.Location = New System.Drawing.Point(48, 470)
      Me.EditBox4.Name = "EditBox4"
      Me.EditBox4.Size = New System.Drawing.Size(100, 21)
      Me.EditBox4.TabIndex = 46
      '
      'GridEX4
      '
      Me.GridEX4.Location = New System.Drawing.Point(358, 361)
      Me.GridEX4.Name = "GridEX4"
      Me.GridEX4.Size = New System.Drawing.Size(400, 376)
      Me.GridEX4.TabIndex = 47
      '
      'GridEXFieldChooserControl3
      '
      Me.GridEXFieldChooserControl3.Location = New System.Drawing.Point(249, 315)
      Me.GridEXFieldChooserControl3.Name = "GridEXFieldChooserControl3"
      Me.GridEXFieldChooserControl3.Size = New System.Drawing.Size(75, 23)
      Me.GridEXFieldChooserControl3.TabIndex = 48
      Me.GridEXFieldChooserControl3.Text = "GridEXFieldChooserControl3"
      '
      'IntegerUpDown4
      '
      Me.IntegerUpDown4.Location = New System.Drawing.Point(420, 323)
      Me.IntegerUpDown4.Name = "IntegerUpDown4"
      Me.IntegerUpDown4.Size = New System.Drawing.Size(100, 21)
      Me.IntegerUpDown4.TabIndex = 49
      '
      'MaskedEditBox5
      '
      Me.MaskedEditBox5.Location = New System.Drawing.Point(37, 444)
      Me.MaskedEditBox5.Name = "MaskedEditBox5"
      Me.MaskedEditBox5.Size = New System.Drawing.Size(100, 21)
      Me.MaskedEditBox5.TabIndex = 50
      '
      'MultiColumnCombo4
      '
      MultiColumnCombo4_DesignTimeLayout_Reference_0.LayoutString = resources.GetString("MultiColumnCombo4_DesignTimeLayout.LayoutString")
      Me.MultiColumnCombo4.DesignTimeLayout = MultiColumnCombo4_DesignTimeLayout_Reference_0
      Me.MultiColumnCombo4.Location = New System.Drawing.Point(116, 480)
      Me.MultiColumnCombo4.Name = "MultiColumnCombo4"
      Me.MultiColumnCombo4.SelectedIndex = -1
      Me.MultiColumnCombo4.SelectedItem = Nothing
      Me.MultiColumnCombo4.Size = New System.Drawing.Size(100, 21)
      Me.MultiColumnCombo4.TabIndex = 51
      '
      'NumericEditBox4
      '
      Me.NumericEditBox4.Location = New System.Drawing.Point(-21, 480)
      Me.NumericEditBox4.Name = "NumericEditBox4"
      Me.NumericEditBox4.Size = New System.Drawing.Size(100, 21)
      Me.NumericEditBox4.TabIndex = 52
      Me.NumericEditBox4.Text = "0.00"
      Me.NumericEditBox4.Value = New Decimal(New Integer() {0, 0, 0, 0})
      '
      'UiButton1
      '
      Me.UiButton1.Location = New System.Drawing.Point(358, 315)
      Me.UiButton1.Name = "UiButton1"
      Me.UiButton1.Size = New System.Drawing.Size(75, 23)
      Me.UiButton1.TabIndex = 53
      Me.UiButton1.Text = "UiButton1"
      '
      'UiCheckBox1
      '
      Me.UiCheckBox1.Location = New System.Drawing.Point(219, 411)
      Me.UiCheckBox1.Name = "UiCheckBox1"
      Me.UiCheckBox1.Size = New System.Drawing.Size(104, 23)
      Me.UiCheckBox1.TabIndex = 54
      Me.UiCheckBox1.Text = "UiCheckBox1"
      '
      'UiColorButton2
      '
      Me.UiColorButton2.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
      Me.UiColorButton2.ColorPicker.Location = New System.Drawing.Point(0, 0)
      Me.UiColorButton2.ColorPicker.Name = ""
      Me.UiColorButton2.ColorPicker.Size = New System.Drawing.Size(100, 100)
      Me.UiColorButton2.ColorPicker.TabIndex = 0
      Me.UiColorButton2.Location = New System.Drawing.Point(237, 374)
      Me.UiColorButton2.Name = "UiColorButton2"
      Me.UiColorButton2.Size = New System.Drawing.Size(75, 23)
      Me.UiColorButton2.TabIndex = 55
      Me.UiColorButton2.Text = "UiColorButton2"
      '
      'UiColorPicker1
      '
      Me.UiColorPicker1.Location = New System.Drawing.Point(212, 429)
      Me.UiColorPicker1.Name = "UiColorPicker1"
      Me.UiColorPicker1.Size = New System.Drawing.Size(152, 151)
      Me.UiColorPicker1.TabIndex = 56
      Me.UiColorPicker1.Text = "UiColorPicker1"
      '
      'UiComboBox2
      '
      Me.UiComboBox2.Location = New System.Drawing.Point(486, 346)
      Me.UiComboBox2.Name = "UiComboBox2"
      Me.UiComboBox2.Size = New System.Drawing.Size(103, 21)
      Me.UiComboBox2.TabIndex = 57
      Me.UiComboBox2.Text = "UiComboBox2"
      '
      'UiGroupBox1
      '
      Me.UiGroupBox1.Location = New System.Drawing.Point(122, 255)
      Me.UiGroupBox1.Name = "UiGroupBox1"
      Me.UiGroupBox1.Size = New System.Drawing.Size(200, 100)
      Me.UiGroupBox1.TabIndex = 58
      Me.UiGroupBox1.Text = "UiGroupBox1"
      '
      'UiPager1
      '
      Me.UiPager1.Location = New System.Drawing.Point(432, 429)
      Me.UiPager1.Name = "UiPager1"
      Me.UiPager1.Size = New System.Drawing.Size(200, 100)
      '
      'UiProgressBar1
      '
      Me.UiProgressBar1.Location = New System.Drawing.Point(440, 323)
      Me.UiProgressBar1.Name = "UiProgressBar1"
      Me.UiProgressBar1.Size = New System.Drawing.Size(75, 23)
      Me.UiProgressBar1.TabIndex = 60
      '
      'UiRadioButton1
      '
      Me.UiRadioButton1.Location = New System.Drawing.Point(549, 314)
      Me.UiRadioButton1.Name = "UiRadioButton1"
      Me.UiRadioButton1.Size = New System.Drawing.Size(104, 23)
      Me.UiRadioButton1.TabIndex = 61
      Me.UiRadioButton1.Text = "UiRadioButton1"
      '
      'UiTab1
      '
      Me.UiTab1.FirstTabOffset = 3
      Me.UiTab1.Location = New System.Drawing.Point(358, 374)
      Me.UiTab1.Name = "UiTab1"
      Me.UiTab1.Size = New System.Drawing.Size(200, 100)
      Me.UiTab1.TabIndex = 62
      '
      'UiTrackBar1
      '
      Me.UiTrackBar1.Location = New System.Drawing.Point(82, 451)
      Me.UiTrackBar1.Name = "UiTrackBar1"
      Me.UiTrackBar1.Size = New System.Drawing.Size(75, 23)
      Me.UiTrackBar1.TabIndex = 63
      '
      'ValueListUpDown4
      '
      Me.ValueListUpDown4.Location = New System.Drawing.Point(531, 376)
      Me.ValueListUpDown4.Name = "ValueListUpDown4"
      Me.ValueListUpDown4.Size = New System.Drawing.Size(100, 21)
      Me.ValueListUpDown4.TabIndex = 64
      '
      'Form1
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(916, 539)
      Me.Controls.Add(Me.ValueListUpDown4)
      Me.Controls.Add(Me.UiTrackBar1)
      Me.Controls.Add(Me.UiTab1)
      Me.Controls.Add(Me.UiRadioButton1)
      Me.Controls.Add(Me.UiProgressBar1)
      Me.Controls.Add(Me.UiPager1)
      Me.Controls.Add(Me.UiGroupBox1)
      Me.Controls.Add(Me.UiComboBox2)
      Me.Controls.Add(Me.UiColorPicker1)
      Me.Controls.Add(Me.UiColorButton2)
      Me.Controls.Add(Me.UiCheckBox1)
      Me.Controls.Add(Me.UiButton1)
      Me.Controls.Add(Me.NumericEditBox4)
      Me.Controls.Add(Me.MultiColumnCombo4)
      Me.Controls.Add(Me.MaskedEditBox5)
      Me.Controls.Add(Me.IntegerUpDown4)
      Me.Controls.Add(Me.GridEXFieldChooserControl3)
      Me.Controls.Add(Me.GridEX4)
      Me.Controls.Add(Me.EditBox4)
      Me.Controls.Add(Me.CheckedComboBox4)
      Me.Controls.Add(Me.CalendarCombo3)
      Me.Controls.Add(Me.UiComboBox1)
      Me.Controls.Add(Me.UiColorButton1)
      Me.Controls.Add(Me.MaskedEditBox4)
      Me.Controls.Add(Me.Schedule2)
      Me.Controls.Add(Me.Calendar2)
      Me.Controls.Add(Me.Schedule1)
      Me.Controls.Add(Me.Calendar1)
      Me.Controls.Add(Me.Ribbon2)
      Me.Controls.Add(Me.RibbonStatusBar2)
      Me.Controls.Add(Me.Ribbon1)
      Me.Controls.Add(Me.RibbonStatusBar1)
      Me.Controls.Add(Me.CheckedComboBox3)
      Me.Controls.Add(Me.IntegerUpDown3)
      Me.Controls.Add(Me.MultiColumnCombo3)
      Me.Controls.Add(Me.EditBox3)
      Me.Controls.Add(Me.MaskedEditBox3)
      Me.Controls.Add(Me.NumericEditBox3)
      Me.Controls.Add(Me.GridEX3)
      Me.Controls.Add(Me.ValueListUpDown3)
      Me.Controls.Add(Me.GridEXFieldChooserControl2)
      Me.Controls.Add(Me.CheckedComboBox2)
      Me.Controls.Add(Me.IntegerUpDown2)
      Me.Controls.Add(Me.MultiColumnCombo2)
      Me.Controls.Add(Me.EditBox2)
      Me.Controls.Add(Me.MaskedEditBox2)
      Me.Controls.Add(Me.NumericEditBox2)
      Me.Controls.Add(Me.GridEX2)
      Me.Controls.Add(Me.ValueListUpDown2)
      Me.Controls.Add(Me.GridEXFieldChooserControl1)
      Me.Controls.Add(Me.CheckedComboBox1)
      Me.Controls.Add(Me.IntegerUpDown1)
      Me.Controls.Add(Me.MultiColumnCombo1)
      Me.Controls.Add(Me.MaskedEditBox1)
      Me.Controls.Add(Me.NumericEditBox1)
      Me.Controls.Add(Me.GridEX1)
      Me.Controls.Add(Me.ValueListUpDown1)
      Me.Controls.Add(Me.FilterEditor2)
      Me.Controls.Add(Me.FilterEditor1)
      Me.Controls.Add(Me.ExplorerBar2)
      Me.Controls.Add(Me.ExplorerBar1)
      Me.Controls.Add(Me.CalendarCombo2)
      Me.Controls.Add(Me.CalendarCombo1)
      Me.Controls.Add(Me.ButtonBar2)
      Me.Controls.Add(Me.ButtonBar1)
      Me.Name = "Form1"
      Me.Text = "Form1"
      CType(Me.ButtonBar1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ButtonBar2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ExplorerBar1.ResumeLayout(False)
      Me.ExplorerBar1.PerformLayout()
      CType(Me.ExplorerBar2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.MultiColumnCombo1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.GridEX2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.MultiColumnCombo2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.GridEX3, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.MultiColumnCombo3, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Ribbon2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.OfficeFormAdorner2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Calendar1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Schedule1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Calendar2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Schedule2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.GridEX4, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.MultiColumnCombo4, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents GridEXExporter1 As Janus.Windows.GridEX.Export.GridEXExporter
   Friend WithEvents ButtonBar1 As Janus.Windows.ButtonBar.ButtonBar
   Friend WithEvents ButtonBar2 As Janus.Windows.ButtonBar.ButtonBar
   Friend WithEvents CalendarCombo1 As Janus.Windows.CalendarCombo.CalendarCombo
   Friend WithEvents CalendarCombo2 As Janus.Windows.CalendarCombo.CalendarCombo
   Friend WithEvents VisualStyleManager1 As Janus.Windows.Common.VisualStyleManager
   Friend WithEvents JanusSuperTip1 As Janus.Windows.Common.JanusSuperTip
   Friend WithEvents VisualStyleManager2 As Janus.Windows.Common.VisualStyleManager
   Friend WithEvents JanusSuperTip2 As Janus.Windows.Common.JanusSuperTip
   Friend WithEvents ExplorerBar1 As Janus.Windows.ExplorerBar.ExplorerBar
   Friend WithEvents EditBox1 As Janus.Windows.GridEX.EditControls.EditBox
   Friend WithEvents ExplorerBar2 As Janus.Windows.ExplorerBar.ExplorerBar
   Friend WithEvents FilterEditor1 As Janus.Windows.FilterEditor.FilterEditor
   Friend WithEvents FilterEditor2 As Janus.Windows.FilterEditor.FilterEditor
   Friend WithEvents ValueListUpDown1 As Janus.Windows.GridEX.EditControls.ValueListUpDown
   Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
   Friend WithEvents NumericEditBox1 As Janus.Windows.GridEX.EditControls.NumericEditBox
   Friend WithEvents MaskedEditBox1 As Janus.Windows.GridEX.EditControls.MaskedEditBox
   Friend WithEvents MultiColumnCombo1 As Janus.Windows.GridEX.EditControls.MultiColumnCombo
   Friend WithEvents IntegerUpDown1 As Janus.Windows.GridEX.EditControls.IntegerUpDown
   Friend WithEvents GridEXExporter2 As Janus.Windows.GridEX.Export.GridEXExporter
   Friend WithEvents CheckedComboBox1 As Janus.Windows.GridEX.EditControls.CheckedComboBox
   Friend WithEvents GridEXPrintDocument1 As Janus.Windows.GridEX.GridEXPrintDocument
   Friend WithEvents GridEXFieldChooserControl1 As Janus.Windows.GridEX.GridEXFieldChooserControl
   Friend WithEvents ValueListUpDown2 As Janus.Windows.GridEX.EditControls.ValueListUpDown
   Friend WithEvents GridEX2 As Janus.Windows.GridEX.GridEX
   Friend WithEvents NumericEditBox2 As Janus.Windows.GridEX.EditControls.NumericEditBox
   Friend WithEvents MaskedEditBox2 As Janus.Windows.GridEX.EditControls.MaskedEditBox
   Friend WithEvents EditBox2 As Janus.Windows.GridEX.EditControls.EditBox
   Friend WithEvents MultiColumnCombo2 As Janus.Windows.GridEX.EditControls.MultiColumnCombo
   Friend WithEvents IntegerUpDown2 As Janus.Windows.GridEX.EditControls.IntegerUpDown
   Friend WithEvents GridEXExporter3 As Janus.Windows.GridEX.Export.GridEXExporter
   Friend WithEvents CheckedComboBox2 As Janus.Windows.GridEX.EditControls.CheckedComboBox
   Friend WithEvents GridEXPrintDocument2 As Janus.Windows.GridEX.GridEXPrintDocument
   Friend WithEvents GridEXFieldChooserControl2 As Janus.Windows.GridEX.GridEXFieldChooserControl
   Friend WithEvents ValueListUpDown3 As Janus.Windows.GridEX.EditControls.ValueListUpDown
   Friend WithEvents GridEX3 As Janus.Windows.GridEX.GridEX
   Friend WithEvents NumericEditBox3 As Janus.Windows.GridEX.EditControls.NumericEditBox
   Friend WithEvents MaskedEditBox3 As Janus.Windows.GridEX.EditControls.MaskedEditBox
   Friend WithEvents EditBox3 As Janus.Windows.GridEX.EditControls.EditBox
   Friend WithEvents MultiColumnCombo3 As Janus.Windows.GridEX.EditControls.MultiColumnCombo
   Friend WithEvents IntegerUpDown3 As Janus.Windows.GridEX.EditControls.IntegerUpDown
   Friend WithEvents GridEXExporter4 As Janus.Windows.GridEX.Export.GridEXExporter
   Friend WithEvents CheckedComboBox3 As Janus.Windows.GridEX.EditControls.CheckedComboBox
   Friend WithEvents RibbonStatusBar1 As Janus.Windows.Ribbon.RibbonStatusBar
   Friend WithEvents RibbonContextMenu1 As Janus.Windows.Ribbon.RibbonContextMenu
   Friend WithEvents Ribbon1 As Janus.Windows.Ribbon.Ribbon
   Friend WithEvents RibbonTab1 As Janus.Windows.Ribbon.RibbonTab
   Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
   Friend WithEvents ValueListUpDown4 As Janus.Windows.GridEX.EditControls.ValueListUpDown
   Friend WithEvents UiTrackBar1 As Janus.Windows.EditControls.UITrackBar
   Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
   Friend WithEvents UiRadioButton1 As Janus.Windows.EditControls.UIRadioButton
   Friend WithEvents UiProgressBar1 As Janus.Windows.EditControls.UIProgressBar
   Friend WithEvents UiPager1 As Janus.Windows.UI.Dock.UIPager
   Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
   Friend WithEvents UiComboBox2 As Janus.Windows.EditControls.UIComboBox
   Friend WithEvents UiColorPicker1 As Janus.Windows.EditControls.UIColorPicker
   Friend WithEvents UiColorButton2 As Janus.Windows.EditControls.UIColorButton
   Friend WithEvents UiCheckBox1 As Janus.Windows.EditControls.UICheckBox
   Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
   Friend WithEvents NumericEditBox4 As Janus.Windows.GridEX.EditControls.NumericEditBox
   Friend WithEvents MultiColumnCombo4 As Janus.Windows.GridEX.EditControls.MultiColumnCombo
   Friend WithEvents MaskedEditBox5 As Janus.Windows.GridEX.EditControls.MaskedEditBox
   Friend WithEvents IntegerUpDown4 As Janus.Windows.GridEX.EditControls.IntegerUpDown
   Friend WithEvents GridEXFieldChooserControl3 As Janus.Windows.GridEX.GridEXFieldChooserControl
   Friend WithEvents GridEX4 As Janus.Windows.GridEX.GridEX
   Friend WithEvents EditBox4 As Janus.Windows.GridEX.EditControls.EditBox
   Friend WithEvents CheckedComboBox4 As Janus.Windows.GridEX.EditControls.CheckedComboBox
   Friend WithEvents CalendarCombo3 As Janus.Windows.CalendarCombo.CalendarCombo
   Friend WithEvents UiComboBox1 As Janus.Windows.EditControls.UIComboBox
   Friend WithEvents UiColorButton1 As Janus.Windows.EditControls.UIColorButton
   Friend WithEvents MaskedEditBox4 As Janus.Windows.GridEX.EditControls.MaskedEditBox
   Friend WithEvents Schedule2 As Janus.Windows.Schedule.Schedule
   Friend WithEvents Calendar2 As Janus.Windows.Schedule.Calendar
   Friend WithEvents Schedule1 As Janus.Windows.Schedule.Schedule
   Friend WithEvents Calendar1 As Janus.Windows.Schedule.Calendar
   Friend WithEvents Ribbon2 As Janus.Windows.Ribbon.Ribbon
   Friend WithEvents RibbonTab2 As Janus.Windows.Ribbon.RibbonTab
   Friend WithEvents RibbonStatusBar2 As Janus.Windows.Ribbon.RibbonStatusBar
   Friend WithEvents RibbonContextMenu2 As Janus.Windows.Ribbon.RibbonContextMenu
   Friend WithEvents OfficeFormAdorner2 As Janus.Windows.Ribbon.OfficeFormAdorner
   Friend WithEvents SchedulePrintDocument1 As Janus.Windows.Schedule.SchedulePrintDocument
   Friend WithEvents SchedulePrintDocument2 As Janus.Windows.Schedule.SchedulePrintDocument
End Class
