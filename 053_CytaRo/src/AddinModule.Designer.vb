Option Strict Off
Option Explicit On

Partial Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    Private components As System.ComponentModel.IContainer

    Friend WithEvents AdxRibbonButton1 As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxToolBarGallanexWord As AddinExpress.MSO.ADXCommandBar
    Friend WithEvents cbToolBarSelectFields As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents cbToolbarAbout As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents adxWordEvents As AddinExpress.MSO.ADXWordAppEvents
    Friend WithEvents AdxCommandBarGallanexWord As AddinExpress.MSO.ADXCommandBar
    Friend WithEvents AdxCommandBarPopup2 As AddinExpress.MSO.ADXCommandBarPopup
    Friend WithEvents cbSelectFields As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents cbAbout As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxRibbonOfficeMenu1 As AddinExpress.MSO.ADXRibbonOfficeMenu
    Friend WithEvents rbnBtnABout As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents rbnBtnSelectFields As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents rnbAbout As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonTab1 As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents rbnBtnSelectTables As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents bToolBarSelectTables As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxCommandBarButton2 As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxRibbonButton2 As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents adxOutlookEvents As AddinExpress.MSO.ADXOutlookAppEvents
    Friend WithEvents AdxCommandBar1 As AddinExpress.MSO.ADXCommandBar
    Friend WithEvents AdxCmdAttachtoOpportunity As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxCmdABoutOutlook As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxAdxCmdopenDatabase As AddinExpress.MSO.ADXCommandBarButton
    'NOTE: The following procedure is required by the Add-in Express
    'It can be modified using the Add-in Express Add-in Designer only
    'Do not modify it using the code editor
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.AdxRibbonTab1 = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.rnbAbout = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.rbnBtnSelectFields = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.rbnBtnSelectTables = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.rbnBtnABout = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonOfficeMenu1 = New AddinExpress.MSO.ADXRibbonOfficeMenu(Me.components)
        Me.AdxRibbonButton1 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButton2 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxToolBarGallanexWord = New AddinExpress.MSO.ADXCommandBar(Me.components)
        Me.cbToolBarSelectFields = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.bToolBarSelectTables = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.cbToolbarAbout = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.adxWordEvents = New AddinExpress.MSO.ADXWordAppEvents(Me.components)
        Me.AdxCommandBarGallanexWord = New AddinExpress.MSO.ADXCommandBar(Me.components)
        Me.AdxCommandBarPopup2 = New AddinExpress.MSO.ADXCommandBarPopup(Me.components)
        Me.cbSelectFields = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.AdxCommandBarButton2 = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.cbAbout = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.adxOutlookEvents = New AddinExpress.MSO.ADXOutlookAppEvents(Me.components)
        Me.AdxCommandBar1 = New AddinExpress.MSO.ADXCommandBar(Me.components)
        Me.AdxAdxCmdopenDatabase = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.AdxCmdAttachtoOpportunity = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        Me.AdxCmdABoutOutlook = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Field.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Tables.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ACT_about_nobackground.bmp")
        Me.ImageList1.Images.SetKeyName(3, "NavBarCustomTable.bmp")
        '
        'AdxRibbonTab1
        '
        Me.AdxRibbonTab1.Caption = "Gallanex ACT!"
        Me.AdxRibbonTab1.Controls.Add(Me.rnbAbout)
        Me.AdxRibbonTab1.Id = "adxRibbonTab_08936046c8d14367a010c7bdb931a8cd"
        Me.AdxRibbonTab1.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonTab1.Shared = True
        '
        'rnbAbout
        '
        Me.rnbAbout.Caption = "About Gallanex..."
        Me.rnbAbout.Controls.Add(Me.rbnBtnSelectFields)
        Me.rnbAbout.Controls.Add(Me.rbnBtnSelectTables)
        Me.rnbAbout.Controls.Add(Me.rbnBtnABout)
        Me.rnbAbout.Id = "adxRibbonGroup_737c08db805245a480d8ca1b9eb41fab"
        Me.rnbAbout.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.rnbAbout.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        '
        'rbnBtnSelectFields
        '
        Me.rbnBtnSelectFields.Caption = "Select ACT! Fields"
        Me.rbnBtnSelectFields.Id = "adxRibbonButton_4d887e29f85542958bc1521a60ec3a51"
        Me.rbnBtnSelectFields.Image = 0
        Me.rbnBtnSelectFields.ImageList = Me.ImageList1
        Me.rbnBtnSelectFields.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.rbnBtnSelectFields.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        '
        'rbnBtnSelectTables
        '
        Me.rbnBtnSelectTables.Caption = "Select child fields"
        Me.rbnBtnSelectTables.Id = "adxRibbonButton_15102e405ac14800a1157de73edc6fe3"
        Me.rbnBtnSelectTables.Image = 1
        Me.rbnBtnSelectTables.ImageList = Me.ImageList1
        Me.rbnBtnSelectTables.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.rbnBtnSelectTables.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        '
        'rbnBtnABout
        '
        Me.rbnBtnABout.Caption = "About Gallanex..."
        Me.rbnBtnABout.Id = "adxRibbonButton_157d654bbd144a6ca4a74336fffd1da4"
        Me.rbnBtnABout.Image = 2
        Me.rbnBtnABout.ImageList = Me.ImageList1
        Me.rbnBtnABout.ImageTransparentColor = System.Drawing.Color.White
        Me.rbnBtnABout.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonOfficeMenu1
        '
        Me.AdxRibbonOfficeMenu1.Controls.Add(Me.AdxRibbonButton1)
        Me.AdxRibbonOfficeMenu1.Controls.Add(Me.AdxRibbonButton2)
        Me.AdxRibbonOfficeMenu1.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButton1
        '
        Me.AdxRibbonButton1.Caption = "Gallanex"
        Me.AdxRibbonButton1.Id = "adxRibbonButton_62805a2bf2ff497b9e224ac94cf9ae1c"
        Me.AdxRibbonButton1.Image = 3
        Me.AdxRibbonButton1.ImageList = Me.ImageList1
        Me.AdxRibbonButton1.ImageTransparentColor = System.Drawing.Color.White
        Me.AdxRibbonButton1.Ribbons = CType(1048576L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButton2
        '
        Me.AdxRibbonButton2.Caption = "Gallanex Test"
        Me.AdxRibbonButton2.Id = "adxRibbonButton_0f06c21c79eb47c0ad802b57bca682d5"
        Me.AdxRibbonButton2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButton2.Ribbons = CType(51265L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxToolBarGallanexWord
        '
        Me.AdxToolBarGallanexWord.CommandBarName = "Gallanex ACT! Toolbar"
        Me.AdxToolBarGallanexWord.CommandBarTag = "e960632c-1052-42b5-9dfa-cf56a98012a8"
        Me.AdxToolBarGallanexWord.Controls.Add(Me.cbToolBarSelectFields)
        Me.AdxToolBarGallanexWord.Controls.Add(Me.bToolBarSelectTables)
        Me.AdxToolBarGallanexWord.Controls.Add(Me.cbToolbarAbout)
        Me.AdxToolBarGallanexWord.Description = "Word Toolbar"
        Me.AdxToolBarGallanexWord.Position = AddinExpress.MSO.ADXMsoBarPosition.msoBarFloating
        Me.AdxToolBarGallanexWord.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaWord
        Me.AdxToolBarGallanexWord.UpdateCounter = 49
        Me.AdxToolBarGallanexWord.UseForRibbon = True
        '
        'cbToolBarSelectFields
        '
        Me.cbToolBarSelectFields.Caption = "Select Fields"
        Me.cbToolBarSelectFields.ControlTag = "55e7bb77-909c-4132-97c7-32efa6c131f3"
        Me.cbToolBarSelectFields.DescriptionText = "Select Native ACT! Fields"
        Me.cbToolBarSelectFields.Image = 0
        Me.cbToolBarSelectFields.ImageList = Me.ImageList1
        Me.cbToolBarSelectFields.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cbToolBarSelectFields.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.cbToolBarSelectFields.TooltipText = "Select Native ACT! Fields"
        Me.cbToolBarSelectFields.UpdateCounter = 30
        '
        'bToolBarSelectTables
        '
        Me.bToolBarSelectTables.Caption = "Select Child Table Fields"
        Me.bToolBarSelectTables.ControlTag = "4c7aee44-2883-4ac1-af08-0391905e85b3"
        Me.bToolBarSelectTables.DescriptionText = "Select Child Table Fields"
        Me.bToolBarSelectTables.Image = 1
        Me.bToolBarSelectTables.ImageList = Me.ImageList1
        Me.bToolBarSelectTables.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bToolBarSelectTables.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.bToolBarSelectTables.TooltipText = "Select Child Fields to place inside a table"
        Me.bToolBarSelectTables.UpdateCounter = 9
        '
        'cbToolbarAbout
        '
        Me.cbToolbarAbout.Caption = "About Gallanex..."
        Me.cbToolbarAbout.ControlTag = "6f710630-48a4-4218-9e4c-a595e3acc9e8"
        Me.cbToolbarAbout.DescriptionText = "About Gallanex"
        Me.cbToolbarAbout.Image = 2
        Me.cbToolbarAbout.ImageList = Me.ImageList1
        Me.cbToolbarAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cbToolbarAbout.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.cbToolbarAbout.TooltipText = "About Gallanex"
        Me.cbToolbarAbout.UpdateCounter = 24
        '
        'AdxCommandBarGallanexWord
        '
        Me.AdxCommandBarGallanexWord.CommandBarName = "Menu Bar"
        Me.AdxCommandBarGallanexWord.CommandBarTag = "c2d487e5-ba27-47c2-9301-312a6560835c"
        Me.AdxCommandBarGallanexWord.Controls.Add(Me.AdxCommandBarPopup2)
        Me.AdxCommandBarGallanexWord.Position = AddinExpress.MSO.ADXMsoBarPosition.msoBarMenuBar
        Me.AdxCommandBarGallanexWord.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaWord
        Me.AdxCommandBarGallanexWord.UpdateCounter = 53
        Me.AdxCommandBarGallanexWord.UseForRibbon = True
        '
        'AdxCommandBarPopup2
        '
        Me.AdxCommandBarPopup2.AfterID = 99
        Me.AdxCommandBarPopup2.Caption = "Gallanex ACT!"
        Me.AdxCommandBarPopup2.Controls.Add(Me.cbSelectFields)
        Me.AdxCommandBarPopup2.Controls.Add(Me.AdxCommandBarButton2)
        Me.AdxCommandBarPopup2.Controls.Add(Me.cbAbout)
        Me.AdxCommandBarPopup2.ControlTag = "221e6a2c-6db4-4307-acc8-94d96b7946c2"
        Me.AdxCommandBarPopup2.Height = 24
        Me.AdxCommandBarPopup2.Id = 10162008
        Me.AdxCommandBarPopup2.OlExplorerItemTypes = CType(0, AddinExpress.MSO.ADXOlExplorerItemTypes)
        Me.AdxCommandBarPopup2.OlInspectorItemTypes = CType(0, AddinExpress.MSO.ADXOlInspectorItemTypes)
        Me.AdxCommandBarPopup2.UpdateCounter = 17
        '
        'cbSelectFields
        '
        Me.cbSelectFields.Caption = "Select ACT! Fields..."
        Me.cbSelectFields.ControlTag = "6aae89f6-1285-4d71-a20b-261ba01f8ab5"
        Me.cbSelectFields.Image = 0
        Me.cbSelectFields.ImageList = Me.ImageList1
        Me.cbSelectFields.ImageTransparentColor = System.Drawing.Color.White
        Me.cbSelectFields.OlExplorerItemTypes = CType(0, AddinExpress.MSO.ADXOlExplorerItemTypes)
        Me.cbSelectFields.OlInspectorItemTypes = CType(0, AddinExpress.MSO.ADXOlInspectorItemTypes)
        Me.cbSelectFields.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.cbSelectFields.UpdateCounter = 29
        '
        'AdxCommandBarButton2
        '
        Me.AdxCommandBarButton2.Caption = "Select ACT! Tables..."
        Me.AdxCommandBarButton2.ControlTag = "ddd5a74f-2f22-4ddd-a64c-e3ee730a3070"
        Me.AdxCommandBarButton2.Image = 1
        Me.AdxCommandBarButton2.ImageList = Me.ImageList1
        Me.AdxCommandBarButton2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxCommandBarButton2.OlExplorerItemTypes = CType(0, AddinExpress.MSO.ADXOlExplorerItemTypes)
        Me.AdxCommandBarButton2.OlInspectorItemTypes = CType(0, AddinExpress.MSO.ADXOlInspectorItemTypes)
        Me.AdxCommandBarButton2.UpdateCounter = 5
        '
        'cbAbout
        '
        Me.cbAbout.BeginGroup = True
        Me.cbAbout.Caption = "About Gallanex..."
        Me.cbAbout.ControlTag = "0370b02e-d91c-47ee-bd77-6e37a0625450"
        Me.cbAbout.Image = 2
        Me.cbAbout.ImageList = Me.ImageList1
        Me.cbAbout.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.cbAbout.OlExplorerItemTypes = CType(0, AddinExpress.MSO.ADXOlExplorerItemTypes)
        Me.cbAbout.OlInspectorItemTypes = CType(0, AddinExpress.MSO.ADXOlInspectorItemTypes)
        Me.cbAbout.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.cbAbout.TooltipText = "About Gallanex"
        Me.cbAbout.UpdateCounter = 26
        '
        'AdxCommandBar1
        '
        Me.AdxCommandBar1.CommandBarName = "Gallanex ACT! Toolbar"
        Me.AdxCommandBar1.CommandBarTag = "e960632c-1052-42b5-9dfa-cf56a98012a8"
        Me.AdxCommandBar1.Controls.Add(Me.AdxAdxCmdopenDatabase)
        Me.AdxCommandBar1.Controls.Add(Me.AdxCmdAttachtoOpportunity)
        Me.AdxCommandBar1.Controls.Add(Me.AdxCmdABoutOutlook)
        Me.AdxCommandBar1.Description = "Word Toolbar"
        Me.AdxCommandBar1.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        Me.AdxCommandBar1.UpdateCounter = 61
        Me.AdxCommandBar1.UseForRibbon = True
        '
        'AdxAdxCmdopenDatabase
        '
        Me.AdxAdxCmdopenDatabase.Caption = "Open Database..."
        Me.AdxAdxCmdopenDatabase.ControlTag = "f68da6a1-fb06-4617-8397-e63ff261c725"
        Me.AdxAdxCmdopenDatabase.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxAdxCmdopenDatabase.UpdateCounter = 2
        '
        'AdxCmdAttachtoOpportunity
        '
        Me.AdxCmdAttachtoOpportunity.Caption = "Attach to Opportunity"
        Me.AdxCmdAttachtoOpportunity.ControlTag = "55e7bb77-909c-4132-97c7-32efa6c131f3"
        Me.AdxCmdAttachtoOpportunity.DescriptionText = "Attach to Opportunity"
        Me.AdxCmdAttachtoOpportunity.Image = 0
        Me.AdxCmdAttachtoOpportunity.ImageList = Me.ImageList1
        Me.AdxCmdAttachtoOpportunity.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AdxCmdAttachtoOpportunity.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.AdxCmdAttachtoOpportunity.TooltipText = "Attach to Opportunity"
        Me.AdxCmdAttachtoOpportunity.UpdateCounter = 40
        '
        'AdxCmdABoutOutlook
        '
        Me.AdxCmdABoutOutlook.Caption = "About Gallanex..."
        Me.AdxCmdABoutOutlook.ControlTag = "6f710630-48a4-4218-9e4c-a595e3acc9e8"
        Me.AdxCmdABoutOutlook.DescriptionText = "About Gallanex"
        Me.AdxCmdABoutOutlook.Image = 2
        Me.AdxCmdABoutOutlook.ImageList = Me.ImageList1
        Me.AdxCmdABoutOutlook.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AdxCmdABoutOutlook.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
        Me.AdxCmdABoutOutlook.TooltipText = "About Gallanex"
        Me.AdxCmdABoutOutlook.UpdateCounter = 32
        '
        'AddinModule
        '
        Me.AddinName = "CytaRo.V4"

        Me.SupportedApps = CType((AddinExpress.MSO.ADXOfficeHostApp.ohaWord Or AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook), AddinExpress.MSO.ADXOfficeHostApp)

    End Sub
    'Required by the Add-in Express add-in
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If components Is Nothing Then
            components = New System.ComponentModel.Container
        End If
        GetContainer = components
    End Function
    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
    End Sub
    'Required by Add-in Express - do not modify
    'Do not  remove UninstallControls override
    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()

    End Sub
End Class
