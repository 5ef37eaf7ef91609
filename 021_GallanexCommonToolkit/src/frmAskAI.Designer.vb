<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskAI
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAskAI))
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.bbPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRunTest = New DevExpress.XtraBars.BarButtonItem()
        Me.bbBuild = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSaveAndClose = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsave2 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbadd2 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColorMathFields = New DevExpress.XtraBars.BarButtonItem()
        Me.bbBuildSQL = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup10 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEditScript = New DevExpress.XtraEditors.DropDownButton()
        Me.btnDesignButton = New DevExpress.XtraEditors.DropDownButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnToDrag = New DevExpress.XtraEditors.DropDownButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rtfAsk = New Gallanex.Common.Classes.CustomControls.BaseControlUIMemo()
        Me.rtfAnswer = New Gallanex.Common.Classes.CustomControls.BaseControlUIMemo()
        Me.DropDownButton1 = New DevExpress.XtraEditors.DropDownButton()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.AllowMdiChildButtons = False
        Me.RibbonControl.AllowMinimizeRibbon = False
        Me.RibbonControl.BackColor = System.Drawing.Color.White
        Me.RibbonControl.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.RibbonControl.SearchEditItem, Me.bbPreview, Me.bbRunTest, Me.bbBuild, Me.bbSaveAndClose, Me.bbsave2, Me.bbadd2, Me.bbColorMathFields, Me.bbBuildSQL, Me.BarButtonItem1})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 13
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowMoreCommandsButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowQatLocationSelector = False
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(825, 115)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'bbPreview
        '
        Me.bbPreview.Caption = "Show Preview"
        Me.bbPreview.Id = 2
        Me.bbPreview.ImageOptions.Image = CType(resources.GetObject("bbPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbPreview.ImageOptions.LargeImage = CType(resources.GetObject("bbPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbPreview.LargeWidth = 48
        Me.bbPreview.Name = "bbPreview"
        '
        'bbRunTest
        '
        Me.bbRunTest.Caption = "Run Test"
        Me.bbRunTest.Id = 3
        Me.bbRunTest.ImageOptions.Image = CType(resources.GetObject("bbRunTest.ImageOptions.Image"), System.Drawing.Image)
        Me.bbRunTest.ImageOptions.LargeImage = CType(resources.GetObject("bbRunTest.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbRunTest.Name = "bbRunTest"
        '
        'bbBuild
        '
        Me.bbBuild.Caption = "Script Wizard"
        Me.bbBuild.Id = 5
        Me.bbBuild.ImageOptions.Image = CType(resources.GetObject("bbBuild.ImageOptions.Image"), System.Drawing.Image)
        Me.bbBuild.ImageOptions.LargeImage = CType(resources.GetObject("bbBuild.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbBuild.Name = "bbBuild"
        '
        'bbSaveAndClose
        '
        Me.bbSaveAndClose.Caption = "Save and Close"
        Me.bbSaveAndClose.Id = 6
        Me.bbSaveAndClose.ImageOptions.Image = CType(resources.GetObject("bbSaveAndClose.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAndClose.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAndClose.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAndClose.Name = "bbSaveAndClose"
        '
        'bbsave2
        '
        Me.bbsave2.Caption = "Save"
        Me.bbsave2.Id = 7
        Me.bbsave2.ImageOptions.Image = CType(resources.GetObject("bbsave2.ImageOptions.Image"), System.Drawing.Image)
        Me.bbsave2.ImageOptions.LargeImage = CType(resources.GetObject("bbsave2.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbsave2.Name = "bbsave2"
        '
        'bbadd2
        '
        Me.bbadd2.Caption = "Ask Now"
        Me.bbadd2.Id = 8
        Me.bbadd2.ImageOptions.Image = CType(resources.GetObject("bbadd2.ImageOptions.Image"), System.Drawing.Image)
        Me.bbadd2.ImageOptions.LargeImage = CType(resources.GetObject("bbadd2.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbadd2.Name = "bbadd2"
        '
        'bbColorMathFields
        '
        Me.bbColorMathFields.Caption = "Formula Color"
        Me.bbColorMathFields.Id = 10
        Me.bbColorMathFields.ImageOptions.Image = CType(resources.GetObject("bbColorMathFields.ImageOptions.Image"), System.Drawing.Image)
        Me.bbColorMathFields.ImageOptions.LargeImage = CType(resources.GetObject("bbColorMathFields.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbColorMathFields.Name = "bbColorMathFields"
        '
        'bbBuildSQL
        '
        Me.bbBuildSQL.Caption = "External SQL Data"
        Me.bbBuildSQL.Id = 11
        Me.bbBuildSQL.ImageOptions.Image = CType(resources.GetObject("bbBuildSQL.ImageOptions.Image"), System.Drawing.Image)
        Me.bbBuildSQL.ImageOptions.LargeImage = CType(resources.GetObject("bbBuildSQL.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbBuildSQL.Name = "bbBuildSQL"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 12
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup8, Me.RibbonPageGroup9, Me.RibbonPageGroup10})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.bbRunTest)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Options"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.ItemLinks.Add(Me.bbadd2)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "ddddd"
        '
        'RibbonPageGroup10
        '
        Me.RibbonPageGroup10.Alignment = DevExpress.XtraBars.Ribbon.RibbonPageGroupAlignment.Far
        Me.RibbonPageGroup10.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup10.ItemLinks.Add(Me.bbSaveAndClose)
        Me.RibbonPageGroup10.Name = "RibbonPageGroup10"
        Me.RibbonPageGroup10.Text = "Save Close"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(268, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Enter your question below and click 'Ask Now'"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 231)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Here is your script"
        '
        'btnEditScript
        '
        Me.btnEditScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditScript.Appearance.Options.UseTextOptions = True
        Me.btnEditScript.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnEditScript.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnEditScript.ImageOptions.Image = CType(resources.GetObject("btnEditScript.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEditScript.ImageOptions.ImageIndex = 7
        Me.btnEditScript.Location = New System.Drawing.Point(652, 373)
        Me.btnEditScript.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnEditScript.LookAndFeel.UseWindowsXPTheme = True
        Me.btnEditScript.Name = "btnEditScript"
        Me.btnEditScript.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnEditScript.Size = New System.Drawing.Size(81, 37)
        Me.btnEditScript.TabIndex = 4
        Me.btnEditScript.Text = "Edit Script"
        '
        'btnDesignButton
        '
        Me.btnDesignButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDesignButton.Appearance.Options.UseTextOptions = True
        Me.btnDesignButton.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnDesignButton.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnDesignButton.ImageOptions.Image = CType(resources.GetObject("btnDesignButton.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDesignButton.ImageOptions.ImageIndex = 7
        Me.btnDesignButton.Location = New System.Drawing.Point(735, 373)
        Me.btnDesignButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnDesignButton.LookAndFeel.UseWindowsXPTheme = True
        Me.btnDesignButton.Name = "btnDesignButton"
        Me.btnDesignButton.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnDesignButton.Size = New System.Drawing.Size(81, 37)
        Me.btnDesignButton.TabIndex = 5
        Me.btnDesignButton.Text = "Design Button"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(22, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 16)
        Me.Label2.TabIndex = 249
        Me.Label2.Text = "Here is your button"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnToDrag)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(652, 251)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(164, 116)
        Me.Panel1.TabIndex = 3
        '
        'btnToDrag
        '
        Me.btnToDrag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToDrag.Appearance.Options.UseTextOptions = True
        Me.btnToDrag.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnToDrag.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.btnToDrag.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnToDrag.ImageOptions.ImageIndex = 7
        Me.btnToDrag.Location = New System.Drawing.Point(19, 16)
        Me.btnToDrag.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnToDrag.LookAndFeel.UseWindowsXPTheme = True
        Me.btnToDrag.Name = "btnToDrag"
        Me.btnToDrag.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnToDrag.Size = New System.Drawing.Size(122, 37)
        Me.btnToDrag.TabIndex = 9
        Me.btnToDrag.Text = "Click and Drag"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 16)
        Me.Label3.TabIndex = 251
        Me.Label3.Text = "to drag onto Act!"
        '
        'rtfAsk
        '
        Me.rtfAsk.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.rtfAsk.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.rtfAsk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfAsk.BackGroundColor = System.Drawing.Color.White
        Me.rtfAsk.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rtfAsk.BorderSize = 1
        Me.rtfAsk.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.rtfAsk.CornerDiameter = 4
        Me.rtfAsk.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.[String]
        Me.rtfAsk.DateValue = New Date(CType(0, Long))
        Me.rtfAsk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfAsk.FontColor = System.Drawing.Color.Black
        Me.rtfAsk.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfAsk.hasPickList = False
        Me.rtfAsk.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.rtfAsk.isReadOnly = False
        Me.rtfAsk.LabelText = Nothing
        Me.rtfAsk.LabelWidth = 90
        Me.rtfAsk.LayoutFieldText = ""
        Me.rtfAsk.LayoutLabelText = ""
        Me.rtfAsk.Location = New System.Drawing.Point(10, 146)
        Me.rtfAsk.MultiLine = True
        Me.rtfAsk.Name = "rtfAsk"
        Me.rtfAsk.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.rtfAsk.ShowLabel = False
        Me.rtfAsk.Size = New System.Drawing.Size(636, 71)
        Me.rtfAsk.SoftenUnFocus = True
        Me.rtfAsk.TabIndex = 0
        Me.rtfAsk.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.rtfAsk.UseSystemPasswordChar = False
        Me.rtfAsk.Value = ""
        '
        'rtfAnswer
        '
        Me.rtfAnswer.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.rtfAnswer.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.rtfAnswer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfAnswer.BackGroundColor = System.Drawing.Color.WhiteSmoke
        Me.rtfAnswer.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rtfAnswer.BorderSize = 1
        Me.rtfAnswer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.rtfAnswer.CornerDiameter = 4
        Me.rtfAnswer.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.[String]
        Me.rtfAnswer.DateValue = New Date(CType(0, Long))
        Me.rtfAnswer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfAnswer.FontColor = System.Drawing.Color.Black
        Me.rtfAnswer.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfAnswer.hasPickList = False
        Me.rtfAnswer.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.rtfAnswer.isReadOnly = False
        Me.rtfAnswer.LabelText = Nothing
        Me.rtfAnswer.LabelWidth = 90
        Me.rtfAnswer.LayoutFieldText = ""
        Me.rtfAnswer.LayoutLabelText = ""
        Me.rtfAnswer.Location = New System.Drawing.Point(12, 251)
        Me.rtfAnswer.MultiLine = True
        Me.rtfAnswer.Name = "rtfAnswer"
        Me.rtfAnswer.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.rtfAnswer.ShowLabel = False
        Me.rtfAnswer.Size = New System.Drawing.Size(634, 159)
        Me.rtfAnswer.SoftenUnFocus = True
        Me.rtfAnswer.TabIndex = 2
        Me.rtfAnswer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.rtfAnswer.UseSystemPasswordChar = False
        Me.rtfAnswer.Value = ""
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DropDownButton1.Appearance.Options.UseTextOptions = True
        Me.DropDownButton1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.DropDownButton1.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.DropDownButton1.ImageOptions.Image = CType(resources.GetObject("DropDownButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.DropDownButton1.ImageOptions.ImageIndex = 7
        Me.DropDownButton1.Location = New System.Drawing.Point(652, 146)
        Me.DropDownButton1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.DropDownButton1.LookAndFeel.UseWindowsXPTheme = True
        Me.DropDownButton1.Name = "DropDownButton1"
        Me.DropDownButton1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.DropDownButton1.Size = New System.Drawing.Size(161, 71)
        Me.DropDownButton1.TabIndex = 1
        Me.DropDownButton1.Text = "Ask Now"
        '
        'frmAskAI
        '
        Me.AllowDrop = True
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(825, 426)
        Me.Controls.Add(Me.DropDownButton1)
        Me.Controls.Add(Me.rtfAnswer)
        Me.Controls.Add(Me.rtfAsk)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnDesignButton)
        Me.Controls.Add(Me.btnEditScript)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RibbonControl)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Shadow
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmAskAI"
        Me.Ribbon = Me.RibbonControl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ask Me Anything"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents bbPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRunTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbBuild As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSaveAndClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsave2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbadd2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbColorMathFields As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbBuildSQL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup10 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnEditScript As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnDesignButton As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents rtfAsk As Classes.CustomControls.BaseControlUIMemo
    Friend WithEvents rtfAnswer As Classes.CustomControls.BaseControlUIMemo
    Friend WithEvents DropDownButton1 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnToDrag As DevExpress.XtraEditors.DropDownButton
End Class
