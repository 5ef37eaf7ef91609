Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.UI
Imports System.ComponentModel
Imports System.Drawing

Imports Gallanex.Common.Classes


Partial Class frmAppearancev5
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkRecordNavigator As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlternatingRows As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRowHeaders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboGridlineStyle As System.Windows.Forms.ComboBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents cboGridlines As System.Windows.Forms.ComboBox
    Friend WithEvents Gridlines As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkTotalRow As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboGroupTotals As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiBtnAdvanced As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiChkRepeatParentHeaders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkShowChildHeaders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkShowParentHeaders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHyperLinkEditMode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutoRefresh As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents IntAutoRefreshMinutes As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents cboScrollBars As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAutoSize As System.Windows.Forms.ComboBox
    Friend WithEvents chkClearRefresh As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboEnterKey As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkAllowRemoveColumns As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnGridBaseFont As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents UiColorButton1 As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents pnlConditionRuleName As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex6 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex7 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex9 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents chkShowChart As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UsrPanelUrlGallanex10 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents chkShowHeader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowPivot As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGridEx As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboTotalRowPosition As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppearancev5))
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnAdvanced = New Janus.Windows.EditControls.UIButton()
        Me.UsrPanelUrlGallanex10 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.chkShowHeader = New DevExpress.XtraEditors.CheckEdit()
        Me.UsrPanelUrlGallanex9 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.chkShowGridEx = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowPivot = New DevExpress.XtraEditors.CheckEdit()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkShowChart = New DevExpress.XtraEditors.CheckEdit()
        Me.UsrPanelUrlGallanex7 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.cboGridlines = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.cboGridlineStyle = New System.Windows.Forms.ComboBox()
        Me.Gridlines = New System.Windows.Forms.Label()
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEnterKey = New System.Windows.Forms.ComboBox()
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.btnGridBaseFont = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton()
        Me.UsrPanelUrlGallanex6 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.chkAllowRemoveColumns = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkRepeatParentHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkShowChildHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.UiChkShowParentHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTotalRowPosition = New System.Windows.Forms.ComboBox()
        Me.cboGroupTotals = New System.Windows.Forms.ComboBox()
        Me.chkTotalRow = New DevExpress.XtraEditors.CheckEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlConditionRuleName = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.cboAutoSize = New System.Windows.Forms.ComboBox()
        Me.cboScrollBars = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.chkAutoRefresh = New DevExpress.XtraEditors.CheckEdit()
        Me.chkClearRefresh = New DevExpress.XtraEditors.CheckEdit()
        Me.IntAutoRefreshMinutes = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.chkAlternatingRows = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHyperLinkEditMode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRecordNavigator = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRowHeaders = New DevExpress.XtraEditors.CheckEdit()
        Me.UsrPanelUrlGallanex10.SuspendLayout()
        CType(Me.chkShowHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex9.SuspendLayout()
        CType(Me.chkShowGridEx.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPivot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowChart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex7.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.UsrPanelUrlGallanex6.SuspendLayout()
        CType(Me.chkAllowRemoveColumns.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkRepeatParentHeaders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkShowChildHeaders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkShowParentHeaders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        CType(Me.chkTotalRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConditionRuleName.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        CType(Me.chkAutoRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClearRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        CType(Me.chkAlternatingRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHyperLinkEditMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecordNavigator.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRowHeaders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(259, 599)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 4
        Me.uiBtnOK.Text = "&OK"
        '
        'uiBtnAdvanced
        '
        Me.uiBtnAdvanced.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAdvanced.Location = New System.Drawing.Point(12, 603)
        Me.uiBtnAdvanced.Name = "uiBtnAdvanced"
        Me.uiBtnAdvanced.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnAdvanced.TabIndex = 5
        Me.uiBtnAdvanced.Text = "&Advanced"
        '
        'UsrPanelUrlGallanex10
        '
        Me.UsrPanelUrlGallanex10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex10.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex10.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex10.Controls.Add(Me.chkShowHeader)
        Me.UsrPanelUrlGallanex10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex10.Location = New System.Drawing.Point(326, 19)
        Me.UsrPanelUrlGallanex10.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex10.Name = "UsrPanelUrlGallanex10"
        Me.UsrPanelUrlGallanex10.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex10.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex10.PanelHotTrack = False
        Me.UsrPanelUrlGallanex10.PanelShowHelp = False
        Me.UsrPanelUrlGallanex10.PanelShowVideo = False
        Me.UsrPanelUrlGallanex10.PanelTitle = "Show Group By header"
        Me.UsrPanelUrlGallanex10.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex10.Size = New System.Drawing.Size(307, 93)
        Me.UsrPanelUrlGallanex10.TabIndex = 166
        '
        'chkShowHeader
        '
        Me.chkShowHeader.Location = New System.Drawing.Point(19, 52)
        Me.chkShowHeader.Name = "chkShowHeader"
        Me.chkShowHeader.Properties.Caption = "Show group by drag header on top of the list"
        Me.chkShowHeader.Size = New System.Drawing.Size(265, 19)
        Me.chkShowHeader.TabIndex = 4
        '
        'UsrPanelUrlGallanex9
        '
        Me.UsrPanelUrlGallanex9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex9.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex9.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.chkShowGridEx)
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.chkShowPivot)
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.PictureBox1)
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.chkShowChart)
        Me.UsrPanelUrlGallanex9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex9.Location = New System.Drawing.Point(12, 19)
        Me.UsrPanelUrlGallanex9.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex9.Name = "UsrPanelUrlGallanex9"
        Me.UsrPanelUrlGallanex9.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex9.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex9.PanelHotTrack = False
        Me.UsrPanelUrlGallanex9.PanelShowHelp = False
        Me.UsrPanelUrlGallanex9.PanelShowVideo = False
        Me.UsrPanelUrlGallanex9.PanelTitle = "Style"
        Me.UsrPanelUrlGallanex9.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex9.Size = New System.Drawing.Size(315, 93)
        Me.UsrPanelUrlGallanex9.TabIndex = 165
        '
        'chkShowGridEx
        '
        Me.chkShowGridEx.Enabled = False
        Me.chkShowGridEx.Location = New System.Drawing.Point(97, 65)
        Me.chkShowGridEx.Name = "chkShowGridEx"
        Me.chkShowGridEx.Properties.Caption = "Show List (default)"
        Me.chkShowGridEx.Size = New System.Drawing.Size(127, 19)
        Me.chkShowGridEx.TabIndex = 8
        '
        'chkShowPivot
        '
        Me.chkShowPivot.Enabled = False
        Me.chkShowPivot.Location = New System.Drawing.Point(97, 37)
        Me.chkShowPivot.Name = "chkShowPivot"
        Me.chkShowPivot.Properties.Caption = "Show Pivot Table"
        Me.chkShowPivot.Size = New System.Drawing.Size(120, 19)
        Me.chkShowPivot.TabIndex = 9
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(20, 37)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 43)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'chkShowChart
        '
        Me.chkShowChart.Enabled = False
        Me.chkShowChart.Location = New System.Drawing.Point(222, 37)
        Me.chkShowChart.Name = "chkShowChart"
        Me.chkShowChart.Properties.Caption = "Show Chart"
        Me.chkShowChart.Size = New System.Drawing.Size(89, 19)
        Me.chkShowChart.TabIndex = 4
        '
        'UsrPanelUrlGallanex7
        '
        Me.UsrPanelUrlGallanex7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex7.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex7.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.cboGridlines)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.label5)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.cboGridlineStyle)
        Me.UsrPanelUrlGallanex7.Controls.Add(Me.Gridlines)
        Me.UsrPanelUrlGallanex7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex7.Location = New System.Drawing.Point(12, 111)
        Me.UsrPanelUrlGallanex7.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex7.Name = "UsrPanelUrlGallanex7"
        Me.UsrPanelUrlGallanex7.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex7.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex7.PanelHotTrack = False
        Me.UsrPanelUrlGallanex7.PanelShowHelp = False
        Me.UsrPanelUrlGallanex7.PanelShowVideo = False
        Me.UsrPanelUrlGallanex7.PanelTitle = "Grid lines"
        Me.UsrPanelUrlGallanex7.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex7.Size = New System.Drawing.Size(315, 104)
        Me.UsrPanelUrlGallanex7.TabIndex = 164
        '
        'cboGridlines
        '
        Me.cboGridlines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridlines.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGridlines.Location = New System.Drawing.Point(97, 39)
        Me.cboGridlines.Name = "cboGridlines"
        Me.cboGridlines.Size = New System.Drawing.Size(195, 23)
        Me.cboGridlines.TabIndex = 0
        '
        'label5
        '
        Me.label5.BackColor = System.Drawing.Color.Transparent
        Me.label5.Location = New System.Drawing.Point(21, 69)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(47, 21)
        Me.label5.TabIndex = 26
        Me.label5.Text = "Style:"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboGridlineStyle
        '
        Me.cboGridlineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridlineStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGridlineStyle.Location = New System.Drawing.Point(97, 69)
        Me.cboGridlineStyle.Name = "cboGridlineStyle"
        Me.cboGridlineStyle.Size = New System.Drawing.Size(195, 23)
        Me.cboGridlineStyle.TabIndex = 1
        '
        'Gridlines
        '
        Me.Gridlines.BackColor = System.Drawing.Color.Transparent
        Me.Gridlines.Location = New System.Drawing.Point(21, 39)
        Me.Gridlines.Name = "Gridlines"
        Me.Gridlines.Size = New System.Drawing.Size(62, 21)
        Me.Gridlines.TabIndex = 24
        Me.Gridlines.Text = "Gridlines:"
        Me.Gridlines.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.cboEnterKey)
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(12, 496)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelHotTrack = False
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Keyboard Behavoir"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(315, 79)
        Me.UsrPanelUrlGallanex4.TabIndex = 165
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(21, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 22)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Enter Key Behavior:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboEnterKey
        '
        Me.cboEnterKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnterKey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboEnterKey.Location = New System.Drawing.Point(153, 39)
        Me.cboEnterKey.Name = "cboEnterKey"
        Me.cboEnterKey.Size = New System.Drawing.Size(140, 23)
        Me.cboEnterKey.TabIndex = 27
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnGridBaseFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiColorButton1)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(326, 496)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelHotTrack = False
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Font and Color"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(307, 79)
        Me.UsrPanelUrlGallanex3.TabIndex = 163
        '
        'btnGridBaseFont
        '
        Me.btnGridBaseFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnGridBaseFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnGridBaseFont.Location = New System.Drawing.Point(24, 38)
        Me.btnGridBaseFont.Name = "btnGridBaseFont"
        Me.btnGridBaseFont.Size = New System.Drawing.Size(123, 24)
        Me.btnGridBaseFont.TabIndex = 34
        Me.btnGridBaseFont.Text = "Select Font..."
        Me.btnGridBaseFont.UseVisualStyleBackColor = False
        '
        'UiColorButton1
        '
        Me.UiColorButton1.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.UiColorButton1.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButton1.ColorPicker.Name = ""
        Me.UiColorButton1.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButton1.ColorPicker.TabIndex = 0
        Me.UiColorButton1.Location = New System.Drawing.Point(171, 38)
        Me.UiColorButton1.Name = "UiColorButton1"
        Me.UiColorButton1.Size = New System.Drawing.Size(103, 24)
        Me.UiColorButton1.TabIndex = 35
        Me.UiColorButton1.Text = "UiColorButton1"
        '
        'UsrPanelUrlGallanex6
        '
        Me.UsrPanelUrlGallanex6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex6.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex6.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.chkAllowRemoveColumns)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.UiChkRepeatParentHeaders)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.UiChkShowChildHeaders)
        Me.UsrPanelUrlGallanex6.Controls.Add(Me.UiChkShowParentHeaders)
        Me.UsrPanelUrlGallanex6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex6.Location = New System.Drawing.Point(12, 214)
        Me.UsrPanelUrlGallanex6.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex6.Name = "UsrPanelUrlGallanex6"
        Me.UsrPanelUrlGallanex6.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex6.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex6.PanelHotTrack = False
        Me.UsrPanelUrlGallanex6.PanelShowHelp = False
        Me.UsrPanelUrlGallanex6.PanelShowVideo = False
        Me.UsrPanelUrlGallanex6.PanelTitle = "Columns"
        Me.UsrPanelUrlGallanex6.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex6.Size = New System.Drawing.Size(315, 154)
        Me.UsrPanelUrlGallanex6.TabIndex = 166
        '
        'chkAllowRemoveColumns
        '
        Me.chkAllowRemoveColumns.Location = New System.Drawing.Point(24, 96)
        Me.chkAllowRemoveColumns.Name = "chkAllowRemoveColumns"
        Me.chkAllowRemoveColumns.Properties.Caption = "Allow drag and drop to remove columns"
        Me.chkAllowRemoveColumns.Size = New System.Drawing.Size(242, 19)
        Me.chkAllowRemoveColumns.TabIndex = 3
        '
        'UiChkRepeatParentHeaders
        '
        Me.UiChkRepeatParentHeaders.Location = New System.Drawing.Point(24, 70)
        Me.UiChkRepeatParentHeaders.Name = "UiChkRepeatParentHeaders"
        Me.UiChkRepeatParentHeaders.Properties.Caption = "Repeat column headers in drill-down sections"
        Me.UiChkRepeatParentHeaders.Size = New System.Drawing.Size(276, 19)
        Me.UiChkRepeatParentHeaders.TabIndex = 1
        '
        'UiChkShowChildHeaders
        '
        Me.UiChkShowChildHeaders.Location = New System.Drawing.Point(24, 122)
        Me.UiChkShowChildHeaders.Name = "UiChkShowChildHeaders"
        Me.UiChkShowChildHeaders.Properties.Caption = "Show child column headers when expanded"
        Me.UiChkShowChildHeaders.Size = New System.Drawing.Size(269, 19)
        Me.UiChkShowChildHeaders.TabIndex = 2
        '
        'UiChkShowParentHeaders
        '
        Me.UiChkShowParentHeaders.Location = New System.Drawing.Point(24, 44)
        Me.UiChkShowParentHeaders.Name = "UiChkShowParentHeaders"
        Me.UiChkShowParentHeaders.Properties.Caption = "Show column headers at the top of the list"
        Me.UiChkShowParentHeaders.Size = New System.Drawing.Size(253, 19)
        Me.UiChkShowParentHeaders.TabIndex = 0
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex5.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex5.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboTotalRowPosition)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboGroupTotals)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.chkTotalRow)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.Label6)
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(12, 367)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelHotTrack = False
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Math Footers"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(315, 131)
        Me.UsrPanelUrlGallanex5.TabIndex = 167
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(24, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Display at the end of each group"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTotalRowPosition
        '
        Me.cboTotalRowPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalRowPosition.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTotalRowPosition.Location = New System.Drawing.Point(161, 96)
        Me.cboTotalRowPosition.Name = "cboTotalRowPosition"
        Me.cboTotalRowPosition.Size = New System.Drawing.Size(132, 23)
        Me.cboTotalRowPosition.TabIndex = 4
        '
        'cboGroupTotals
        '
        Me.cboGroupTotals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupTotals.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGroupTotals.Items.AddRange(New Object() {"Yes", "No", "Only expanded"})
        Me.cboGroupTotals.Location = New System.Drawing.Point(215, 64)
        Me.cboGroupTotals.Name = "cboGroupTotals"
        Me.cboGroupTotals.Size = New System.Drawing.Size(79, 23)
        Me.cboGroupTotals.TabIndex = 2
        '
        'chkTotalRow
        '
        Me.chkTotalRow.Enabled = False
        Me.chkTotalRow.Location = New System.Drawing.Point(24, 37)
        Me.chkTotalRow.Name = "chkTotalRow"
        Me.chkTotalRow.Properties.Caption = "Display totals at the bottom of each column"
        Me.chkTotalRow.Size = New System.Drawing.Size(259, 19)
        Me.chkTotalRow.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(24, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 22)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Total Row Position:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlConditionRuleName
        '
        Me.pnlConditionRuleName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlConditionRuleName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlConditionRuleName.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlConditionRuleName.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlConditionRuleName.Controls.Add(Me.cboAutoSize)
        Me.pnlConditionRuleName.Controls.Add(Me.cboScrollBars)
        Me.pnlConditionRuleName.Controls.Add(Me.Label3)
        Me.pnlConditionRuleName.Controls.Add(Me.Label1)
        Me.pnlConditionRuleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlConditionRuleName.Location = New System.Drawing.Point(326, 111)
        Me.pnlConditionRuleName.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConditionRuleName.Name = "pnlConditionRuleName"
        Me.pnlConditionRuleName.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlConditionRuleName.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.pnlConditionRuleName.PanelHotTrack = False
        Me.pnlConditionRuleName.PanelShowHelp = False
        Me.pnlConditionRuleName.PanelShowVideo = False
        Me.pnlConditionRuleName.PanelTitle = "Scroll Bars"
        Me.pnlConditionRuleName.PanelTooltip = "Use this button to open the help video"
        Me.pnlConditionRuleName.Size = New System.Drawing.Size(307, 104)
        Me.pnlConditionRuleName.TabIndex = 162
        '
        'cboAutoSize
        '
        Me.cboAutoSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAutoSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboAutoSize.Items.AddRange(New Object() {"No - horizontal scroll ON", "Yes - horizontal scroll OFF"})
        Me.cboAutoSize.Location = New System.Drawing.Point(97, 69)
        Me.cboAutoSize.Name = "cboAutoSize"
        Me.cboAutoSize.Size = New System.Drawing.Size(192, 23)
        Me.cboAutoSize.TabIndex = 3
        '
        'cboScrollBars
        '
        Me.cboScrollBars.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScrollBars.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboScrollBars.Location = New System.Drawing.Point(97, 39)
        Me.cboScrollBars.Name = "cboScrollBars"
        Me.cboScrollBars.Size = New System.Drawing.Size(192, 23)
        Me.cboScrollBars.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(24, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 21)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Autosize:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(24, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 21)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Scrollbars:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkAutoRefresh)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkClearRefresh)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.IntAutoRefreshMinutes)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(326, 367)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Auto Refresh"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(307, 131)
        Me.UsrPanelUrlGallanex2.TabIndex = 163
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.Location = New System.Drawing.Point(24, 53)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Properties.Caption = "Automatically refresh interval"
        Me.chkAutoRefresh.Size = New System.Drawing.Size(181, 19)
        Me.chkAutoRefresh.TabIndex = 0
        '
        'chkClearRefresh
        '
        Me.chkClearRefresh.Location = New System.Drawing.Point(24, 82)
        Me.chkClearRefresh.Name = "chkClearRefresh"
        Me.chkClearRefresh.Properties.Caption = "Clear The List Before Refresh ( Visual Clue )"
        Me.chkClearRefresh.Size = New System.Drawing.Size(264, 19)
        Me.chkClearRefresh.TabIndex = 2
        '
        'IntAutoRefreshMinutes
        '
        Me.IntAutoRefreshMinutes.Location = New System.Drawing.Point(226, 52)
        Me.IntAutoRefreshMinutes.Maximum = 900
        Me.IntAutoRefreshMinutes.Name = "IntAutoRefreshMinutes"
        Me.IntAutoRefreshMinutes.Size = New System.Drawing.Size(48, 21)
        Me.IntAutoRefreshMinutes.TabIndex = 1
        Me.IntAutoRefreshMinutes.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.IntAutoRefreshMinutes.Value = 15
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkAlternatingRows)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkHyperLinkEditMode)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkRecordNavigator)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.chkRowHeaders)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(326, 214)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Style"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(307, 154)
        Me.UsrPanelUrlGallanex1.TabIndex = 163
        '
        'chkAlternatingRows
        '
        Me.chkAlternatingRows.Location = New System.Drawing.Point(24, 44)
        Me.chkAlternatingRows.Name = "chkAlternatingRows"
        Me.chkAlternatingRows.Properties.Caption = "Alternating Colors"
        Me.chkAlternatingRows.Size = New System.Drawing.Size(122, 19)
        Me.chkAlternatingRows.TabIndex = 0
        '
        'chkHyperLinkEditMode
        '
        Me.chkHyperLinkEditMode.Location = New System.Drawing.Point(24, 122)
        Me.chkHyperLinkEditMode.Name = "chkHyperLinkEditMode"
        Me.chkHyperLinkEditMode.Properties.Caption = "Use HyperLinks in Edit Mode"
        Me.chkHyperLinkEditMode.Size = New System.Drawing.Size(184, 19)
        Me.chkHyperLinkEditMode.TabIndex = 5
        '
        'chkRecordNavigator
        '
        Me.chkRecordNavigator.Enabled = False
        Me.chkRecordNavigator.Location = New System.Drawing.Point(24, 96)
        Me.chkRecordNavigator.Name = "chkRecordNavigator"
        Me.chkRecordNavigator.Properties.Caption = "Show Record Navigator at the bottom"
        Me.chkRecordNavigator.Size = New System.Drawing.Size(229, 19)
        Me.chkRecordNavigator.TabIndex = 3
        '
        'chkRowHeaders
        '
        Me.chkRowHeaders.Location = New System.Drawing.Point(24, 70)
        Me.chkRowHeaders.Name = "chkRowHeaders"
        Me.chkRowHeaders.Properties.Caption = "Show Row Headers in first postition"
        Me.chkRowHeaders.Size = New System.Drawing.Size(219, 19)
        Me.chkRowHeaders.TabIndex = 1
        '
        'frmAppearancev5
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnOK
        Me.ClientSize = New System.Drawing.Size(646, 647)
        Me.Controls.Add(Me.UsrPanelUrlGallanex10)
        Me.Controls.Add(Me.UsrPanelUrlGallanex9)
        Me.Controls.Add(Me.UsrPanelUrlGallanex7)
        Me.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.Controls.Add(Me.UsrPanelUrlGallanex6)
        Me.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.Controls.Add(Me.pnlConditionRuleName)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.uiBtnAdvanced)
        Me.Controls.Add(Me.uiBtnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAppearancev5"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Appearance"
        Me.UsrPanelUrlGallanex10.ResumeLayout(False)
        CType(Me.chkShowHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex9.ResumeLayout(False)
        CType(Me.chkShowGridEx.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPivot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowChart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex7.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.UsrPanelUrlGallanex6.ResumeLayout(False)
        CType(Me.chkAllowRemoveColumns.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkRepeatParentHeaders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkShowChildHeaders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkShowParentHeaders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        CType(Me.chkTotalRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConditionRuleName.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        CType(Me.chkAutoRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClearRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        CType(Me.chkAlternatingRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHyperLinkEditMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecordNavigator.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRowHeaders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
