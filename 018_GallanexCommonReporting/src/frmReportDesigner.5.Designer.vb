Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim XRDesignPanelListener9 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener10 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener11 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener12 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener13 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener14 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener15 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        Dim XRDesignPanelListener16 As DevExpress.XtraReports.UserDesigner.XRDesignPanelListener = New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener()
        '
        'bbHTMLUnderline
        '
        Me.bbHTMLUnderline.Name = "bbHTMLUnderline"
        '
        'bbHTMLSpelling
        '
        Me.bbHTMLSpelling.Caption = "Spelling"
        Me.bbHTMLSpelling.Id = 182
        Me.bbHTMLSpelling.ImageOptions.Image = CType(resources.GetObject("bbHTMLSpelling.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLSpelling.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLSpelling.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLSpelling.Name = "bbHTMLSpelling"
        '
        'bbHTMLInsertField
        '
        Me.bbHTMLInsertField.Caption = "Insert <Field>"
        Me.bbHTMLInsertField.Id = 183
        Me.bbHTMLInsertField.ImageOptions.Image = CType(resources.GetObject("bbHTMLInsertField.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLInsertField.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLInsertField.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLInsertField.LargeWidth = 50
        Me.bbHTMLInsertField.Name = "bbHTMLInsertField"
        Me.bbHTMLInsertField.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbHTMLInsertImage
        '
        Me.bbHTMLInsertImage.Caption = "Embed Image"
        Me.bbHTMLInsertImage.Id = 184
        Me.bbHTMLInsertImage.ImageOptions.Image = CType(resources.GetObject("bbHTMLInsertImage.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLInsertImage.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLInsertImage.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLInsertImage.LargeWidth = 50
        Me.bbHTMLInsertImage.Name = "bbHTMLInsertImage"
        '
        'bbHTMLAttachFile
        '
        Me.bbHTMLAttachFile.Caption = "Attach File"
        Me.bbHTMLAttachFile.Id = 185
        Me.bbHTMLAttachFile.ImageOptions.Image = CType(resources.GetObject("bbHTMLAttachFile.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLAttachFile.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLAttachFile.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLAttachFile.LargeWidth = 50
        Me.bbHTMLAttachFile.Name = "bbHTMLAttachFile"
        Me.bbHTMLAttachFile.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbHTMLName
        '
        Me.bbHTMLName.Caption = "Email Name"
        Me.bbHTMLName.Id = 186
        Me.bbHTMLName.ImageOptions.Image = CType(resources.GetObject("bbHTMLName.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLName.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLName.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLName.LargeWidth = 50
        Me.bbHTMLName.Name = "bbHTMLName"
        Me.bbHTMLName.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbHTMLShowCode
        '
        Me.bbHTMLShowCode.Caption = "Show Code"
        Me.bbHTMLShowCode.Id = 187
        Me.bbHTMLShowCode.ImageOptions.Image = CType(resources.GetObject("bbHTMLShowCode.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLShowCode.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLShowCode.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLShowCode.LargeWidth = 50
        Me.bbHTMLShowCode.Name = "bbHTMLShowCode"
        '
        'bbHTMLPreview
        '
        Me.bbHTMLPreview.Caption = "Preview Email"
        Me.bbHTMLPreview.Id = 188
        Me.bbHTMLPreview.ImageOptions.Image = CType(resources.GetObject("bbHTMLPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbHTMLPreview.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbHTMLPreview.LargeWidth = 50
        Me.bbHTMLPreview.Name = "bbHTMLPreview"
        '
        'bbEmailDesign
        '
        Me.bbEmailDesign.Caption = "Show Designer"
        Me.bbEmailDesign.Id = 189
        Me.bbEmailDesign.ImageOptions.Image = CType(resources.GetObject("bbEmailDesign.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailDesign.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailDesign.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailDesign.LargeWidth = 60
        Me.bbEmailDesign.Name = "bbEmailDesign"
        '
        'bbEmailPreview
        '
        Me.bbEmailPreview.Caption = "Show Preview"
        Me.bbEmailPreview.Id = 190
        Me.bbEmailPreview.ImageOptions.Image = CType(resources.GetObject("bbEmailPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailPreview.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailPreview.LargeWidth = 50
        Me.bbEmailPreview.Name = "bbEmailPreview"
        '
        'bbEmailShowQUeryBuilder
        '
        Me.bbEmailShowQUeryBuilder.Caption = "Show Fields"
        Me.bbEmailShowQUeryBuilder.Id = 191
        Me.bbEmailShowQUeryBuilder.ImageOptions.Image = CType(resources.GetObject("bbEmailShowQUeryBuilder.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailShowQUeryBuilder.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailShowQUeryBuilder.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailShowQUeryBuilder.LargeWidth = 50
        Me.bbEmailShowQUeryBuilder.Name = "bbEmailShowQUeryBuilder"
        '
        'bbEmailDesigner
        '
        Me.bbEmailDesigner.Caption = "Show Designer"
        Me.bbEmailDesigner.Id = 192
        Me.bbEmailDesigner.ImageOptions.Image = CType(resources.GetObject("bbEmailDesigner.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailDesigner.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailDesigner.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailDesigner.LargeWidth = 50
        Me.bbEmailDesigner.Name = "bbEmailDesigner"
        '
        'bbRemiderDelete
        '
        Me.bbRemiderDelete.Caption = "Delete"
        Me.bbRemiderDelete.Id = 193
        Me.bbRemiderDelete.ImageOptions.Image = CType(resources.GetObject("bbRemiderDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.bbRemiderDelete.ImageOptions.LargeImage = CType(resources.GetObject("bbRemiderDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbRemiderDelete.LargeWidth = 55
        Me.bbRemiderDelete.Name = "bbRemiderDelete"
        '
        'bbSaveAsReminders
        '
        Me.bbSaveAsReminders.Caption = "Save As"
        Me.bbSaveAsReminders.Id = 195
        Me.bbSaveAsReminders.ImageOptions.Image = CType(resources.GetObject("bbSaveAsReminders.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAsReminders.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAsReminders.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAsReminders.LargeWidth = 55
        Me.bbSaveAsReminders.Name = "bbSaveAsReminders"
        '
        'bbSaveAsFields
        '
        Me.bbSaveAsFields.Caption = "Save As"
        Me.bbSaveAsFields.Id = 196
        Me.bbSaveAsFields.ImageOptions.Image = CType(resources.GetObject("bbSaveAsFields.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAsFields.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAsFields.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAsFields.LargeWidth = 55
        Me.bbSaveAsFields.Name = "bbSaveAsFields"
        '
        'bbSaveAsDesign
        '
        Me.bbSaveAsDesign.Caption = "Save As"
        Me.bbSaveAsDesign.Id = 197
        Me.bbSaveAsDesign.ImageOptions.Image = CType(resources.GetObject("bbSaveAsDesign.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAsDesign.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAsDesign.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAsDesign.LargeWidth = 55
        Me.bbSaveAsDesign.Name = "bbSaveAsDesign"
        '
        'bbSaveAsPreview
        '
        Me.bbSaveAsPreview.Caption = "Save As"
        Me.bbSaveAsPreview.Id = 198
        Me.bbSaveAsPreview.ImageOptions.Image = CType(resources.GetObject("bbSaveAsPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAsPreview.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAsPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAsPreview.LargeWidth = 55
        Me.bbSaveAsPreview.Name = "bbSaveAsPreview"
        Me.bbSaveAsPreview.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'bbSavePreview
        '
        Me.bbSavePreview.Caption = "Save"
        Me.bbSavePreview.Id = 199
        Me.bbSavePreview.ImageOptions.Image = CType(resources.GetObject("bbSavePreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSavePreview.ImageOptions.LargeImage = CType(resources.GetObject("bbSavePreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSavePreview.LargeWidth = 55
        Me.bbSavePreview.Name = "bbSavePreview"
        Me.bbSavePreview.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'bbSaveAndCLose
        '
        Me.bbSaveAndCLose.Caption = "Save and Close"
        Me.bbSaveAndCLose.Id = 200
        Me.bbSaveAndCLose.ImageOptions.Image = CType(resources.GetObject("bbSaveAndCLose.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAndCLose.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAndCLose.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAndCLose.Name = "bbSaveAndCLose"
        '
        'bbSaveandCloseReminders
        '
        Me.bbSaveandCloseReminders.Caption = "Save and Close"
        Me.bbSaveandCloseReminders.Id = 201
        Me.bbSaveandCloseReminders.ImageOptions.Image = CType(resources.GetObject("bbSaveandCloseReminders.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveandCloseReminders.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveandCloseReminders.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveandCloseReminders.Name = "bbSaveandCloseReminders"
        '
        'bbpreviewEmail
        '
        Me.bbpreviewEmail.Caption = "Preview Email"
        Me.bbpreviewEmail.Id = 202
        Me.bbpreviewEmail.ImageOptions.Image = CType(resources.GetObject("bbpreviewEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.bbpreviewEmail.ImageOptions.LargeImage = CType(resources.GetObject("bbpreviewEmail.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbpreviewEmail.Name = "bbpreviewEmail"
        Me.bbpreviewEmail.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbSaveData
        '
        Me.bbSaveData.Caption = "Save"
        Me.bbSaveData.Id = 203
        Me.bbSaveData.ImageOptions.Image = CType(resources.GetObject("bbSaveData.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveData.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveData.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveData.LargeWidth = 55
        Me.bbSaveData.Name = "bbSaveData"
        '
        'bbpLookup
        '
        Me.bbpLookup.Caption = "Lookup"
        Me.bbpLookup.Id = 204
        Me.bbpLookup.ImageOptions.Image = CType(resources.GetObject("bbpLookup.ImageOptions.Image"), System.Drawing.Image)
        Me.bbpLookup.ImageOptions.LargeImage = CType(resources.GetObject("bbpLookup.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbpLookup.Name = "bbpLookup"
        '
        'RibbonPageQuery
        '
        Me.RibbonPageQuery.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup7, Me.RibbonPageGroup8, Me.RibbonPageGroup9, Me.RibbonPageGroup10, Me.RibbonPageGroup23})
        Me.RibbonPageQuery.ImageOptions.Alignment = DevExpress.Utils.HorzAlignment.Near
        Me.RibbonPageQuery.ImageOptions.Image = CType(resources.GetObject("RibbonPageQuery.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonPageQuery.Name = "RibbonPageQuery"
        Me.RibbonPageQuery.Text = "Data"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup7.ItemLinks.Add(Me.bbSaveData)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.bbSaveAsFields)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Report"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup8.ItemLinks.Add(Me.Mnu_RunQuery)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Run"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup9.ItemLinks.Add(Me.mnu_PropertiesQuery)
        Me.RibbonPageGroup9.ItemLinks.Add(Me.mnu_AddTableQuery)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "Properties"
        '
        'RibbonPageGroup10
        '
        Me.RibbonPageGroup10.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_MapQuery)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_StatsQuery)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_DataDictionaryQuery)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.mnu_SettingsQuery)
        Me.RibbonPageGroup10.Name = "RibbonPageGroup10"
        Me.RibbonPageGroup10.Text = "Settings"
        '
        'RibbonPageGroup23
        '
        Me.RibbonPageGroup23.Alignment = DevExpress.XtraBars.Ribbon.RibbonPageGroupAlignment.Far
        Me.RibbonPageGroup23.ItemLinks.Add(Me.bbSaveAndCLose)
        Me.RibbonPageGroup23.Name = "RibbonPageGroup23"
        Me.RibbonPageGroup23.Text = "RibbonPageGroup23"
        '
        'RibbonPageColumn
        '
        Me.RibbonPageColumn.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup20, Me.XrDesignRibbonPageGroup1, Me.RibbonPageGroupViews, Me.RibbonPageGroupFormat, Me.XrDesignRibbonPageGroup2, Me.XrDesignRibbonPageGroup3, Me.XrDesignRibbonPageGroup4, Me.XrDesignRibbonPageGroup5, Me.XrDesignRibbonPageGroup6, Me.RibbonPageGroup3})
        Me.RibbonPageColumn.ImageOptions.Image = CType(resources.GetObject("RibbonPageColumn.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonPageColumn.Name = "RibbonPageColumn"
        Me.RibbonPageColumn.Text = "Design"
        '
        'RibbonPageGroup20
        '
        Me.RibbonPageGroup20.ItemLinks.Add(Me.bbSaveDesign)
        Me.RibbonPageGroup20.ItemLinks.Add(Me.bbSaveAsDesign)
        Me.RibbonPageGroup20.Name = "RibbonPageGroup20"
        Me.RibbonPageGroup20.Text = "RibbonPageGroup20"
        '
        'XrDesignRibbonPageGroup1
        '
        Me.XrDesignRibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.mnu_RunReport)
        Me.XrDesignRibbonPageGroup1.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Report
        Me.XrDesignRibbonPageGroup1.Name = "XrDesignRibbonPageGroup1"
        Me.XrDesignRibbonPageGroup1.Text = "Report"
        '
        'RibbonPageGroupViews
        '
        Me.RibbonPageGroupViews.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroupViews.ItemLinks.Add(Me.mnu_Designer)
        Me.RibbonPageGroupViews.ItemLinks.Add(Me.mnu_Scripts)
        Me.RibbonPageGroupViews.Name = "RibbonPageGroupViews"
        Me.RibbonPageGroupViews.Text = "View"
        '
        'RibbonPageGroupFormat
        '
        Me.RibbonPageGroupFormat.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroupFormat.ItemLinks.Add(Me.mnu_CalculatedFields)
        Me.RibbonPageGroupFormat.ItemLinks.Add(Me.mnu_FormatRules)
        Me.RibbonPageGroupFormat.ItemLinks.Add(Me.mnu_Formatting)
        Me.RibbonPageGroupFormat.Name = "RibbonPageGroupFormat"
        Me.RibbonPageGroupFormat.Text = "Formatting"
        '
        'XrDesignRibbonPageGroup2
        '
        Me.XrDesignRibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem39)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem40)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem41)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem42, True)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem43)
        Me.XrDesignRibbonPageGroup2.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Edit
        Me.XrDesignRibbonPageGroup2.Name = "XrDesignRibbonPageGroup2"
        Me.XrDesignRibbonPageGroup2.Text = "Edit"
        '
        'XrDesignRibbonPageGroup3
        '
        Me.XrDesignRibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.BarEditItem1, False, "", "", True)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup1)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.BarEditItem2, False, "", "", True)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup2)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup3)
        Me.XrDesignRibbonPageGroup3.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Font
        Me.XrDesignRibbonPageGroup3.Name = "XrDesignRibbonPageGroup3"
        Me.XrDesignRibbonPageGroup3.Text = "Font"
        '
        'XrDesignRibbonPageGroup4
        '
        Me.XrDesignRibbonPageGroup4.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup4.ItemLinks.Add(Me.XrDesignBarButtonGroup4)
        Me.XrDesignRibbonPageGroup4.ItemLinks.Add(Me.XrDesignBarButtonGroup5)
        Me.XrDesignRibbonPageGroup4.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Alignment
        Me.XrDesignRibbonPageGroup4.Name = "XrDesignRibbonPageGroup4"
        Me.XrDesignRibbonPageGroup4.Text = "Alignment"
        '
        'XrDesignRibbonPageGroup5
        '
        Me.XrDesignRibbonPageGroup5.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup6)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup7)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup8)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup9)
        Me.XrDesignRibbonPageGroup5.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Layout
        Me.XrDesignRibbonPageGroup5.Name = "XrDesignRibbonPageGroup5"
        Me.XrDesignRibbonPageGroup5.Text = "Layout"
        '
        'XrDesignRibbonPageGroup6
        '
        Me.XrDesignRibbonPageGroup6.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup6.ImageOptions.Image = CType(resources.GetObject("XrDesignRibbonPageGroup6.ImageOptions.Image"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem46)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem44)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem45)
        Me.XrDesignRibbonPageGroup6.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Zoom
        Me.XrDesignRibbonPageGroup6.Name = "XrDesignRibbonPageGroup6"
        Me.XrDesignRibbonPageGroup6.Text = "Zoom"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Close"
        '
        'RibbonPageLayout
        '
        Me.RibbonPageLayout.ContextSpecifier = Me.XrDesignRibbonController1
        Me.RibbonPageLayout.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup21, Me.PrintPreviewRibbonPageGroup2, Me.PrintPreviewRibbonPageGroup7, Me.PrintPreviewRibbonPageGroup3, Me.PrintPreviewRibbonPageGroup4, Me.PrintPreviewRibbonPageGroup5, Me.PrintPreviewRibbonPageGroup6, Me.RibbonPageGroup5, Me.RibbonPageGroup25})
        Me.RibbonPageLayout.ImageOptions.Image = CType(resources.GetObject("RibbonPageLayout.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonPageLayout.Name = "RibbonPageLayout"
        Me.RibbonPageLayout.Text = "Preview"
        '
        'RibbonPageGroup21
        '
        Me.RibbonPageGroup21.ItemLinks.Add(Me.bbSavePreview)
        Me.RibbonPageGroup21.ItemLinks.Add(Me.bbSaveAsPreview)
        Me.RibbonPageGroup21.Name = "RibbonPageGroup21"
        Me.RibbonPageGroup21.Text = "RibbonPageGroup21"
        '
        'PrintPreviewRibbonPageGroup2
        '
        Me.PrintPreviewRibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup2.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem5, True)
        Me.PrintPreviewRibbonPageGroup2.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Print
        Me.PrintPreviewRibbonPageGroup2.Name = "PrintPreviewRibbonPageGroup2"
        Me.PrintPreviewRibbonPageGroup2.Text = "Print"
        '
        'PrintPreviewRibbonPageGroup7
        '
        Me.PrintPreviewRibbonPageGroup7.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem23)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem24)
        Me.PrintPreviewRibbonPageGroup7.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup7.Name = "PrintPreviewRibbonPageGroup7"
        Me.PrintPreviewRibbonPageGroup7.Text = "Export"
        '
        'PrintPreviewRibbonPageGroup3
        '
        Me.PrintPreviewRibbonPageGroup3.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem9)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem28)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem26)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem27)
        Me.PrintPreviewRibbonPageGroup3.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageSetup
        Me.PrintPreviewRibbonPageGroup3.Name = "PrintPreviewRibbonPageGroup3"
        SuperToolTip39.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "Page Setup"
        ToolTipItem39.Appearance.Options.UseImage = True
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Show the Page Setup dialog."
        SuperToolTip39.Items.Add(ToolTipTitleItem39)
        SuperToolTip39.Items.Add(ToolTipItem39)
        SuperToolTip39.MaxWidth = 210
        Me.PrintPreviewRibbonPageGroup3.SuperTip = SuperToolTip39
        Me.PrintPreviewRibbonPageGroup3.Text = "Page Setup"
        '
        'PrintPreviewRibbonPageGroup4
        '
        Me.PrintPreviewRibbonPageGroup4.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup4.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem3)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem1)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem2)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemspacer3)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem16, True)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem17)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemSpacer)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem19)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem18)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemSpacer2)
        Me.PrintPreviewRibbonPageGroup4.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Navigation
        Me.PrintPreviewRibbonPageGroup4.Name = "PrintPreviewRibbonPageGroup4"
        Me.PrintPreviewRibbonPageGroup4.Text = "Navigation"
        '
        'PrintPreviewRibbonPageGroup5
        '
        Me.PrintPreviewRibbonPageGroup5.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup5.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem10)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem11)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem12)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem20)
        Me.PrintPreviewRibbonPageGroup5.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Zoom
        Me.PrintPreviewRibbonPageGroup5.Name = "PrintPreviewRibbonPageGroup5"
        Me.PrintPreviewRibbonPageGroup5.Text = "Tools"
        '
        'PrintPreviewRibbonPageGroup6
        '
        Me.PrintPreviewRibbonPageGroup6.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup6.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem21)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem22)
        Me.PrintPreviewRibbonPageGroup6.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Background
        Me.PrintPreviewRibbonPageGroup6.Name = "PrintPreviewRibbonPageGroup6"
        Me.PrintPreviewRibbonPageGroup6.Text = "Page Background"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem13)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem15)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem14)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Zoom"
        '
        'RibbonPageGroup25
        '
        Me.RibbonPageGroup25.ItemLinks.Add(Me.bbpreviewEmail)
        Me.RibbonPageGroup25.ItemLinks.Add(Me.bbpLookup)
        Me.RibbonPageGroup25.Name = "RibbonPageGroup25"
        Me.RibbonPageGroup25.Text = "fff"
        '
        'RibbonPageSchedule
        '
        Me.RibbonPageSchedule.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup22, Me.RibbonPageGroup1, Me.RibbonPageGroup4, Me.RibbonPageGroup6, Me.RibbonPageGroup11, Me.RibbonPageGroup15, Me.RibbonPageGroup24})
        Me.RibbonPageSchedule.ImageOptions.Image = CType(resources.GetObject("RibbonPageSchedule.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonPageSchedule.Name = "RibbonPageSchedule"
        Me.RibbonPageSchedule.Text = "Email"
        '
        'RibbonPageGroup22
        '
        Me.RibbonPageGroup22.ItemLinks.Add(Me.bbSaveReminders)
        Me.RibbonPageGroup22.ItemLinks.Add(Me.bbSaveAsReminders)
        Me.RibbonPageGroup22.Name = "RibbonPageGroup22"
        Me.RibbonPageGroup22.Text = "RibbonPageGroup22"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbRemiderDelete, True)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Schedule"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.bbHTMLLeft)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.bbHTMLCenter)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.bbHTMLRitgh)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.bbHTMLJustify)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Paragraph"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbHTMLBold)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbHTMLItalic)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbHTMLUnderline)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbHTMLSpelling)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Font"
        '
        'RibbonPageGroup11
        '
        Me.RibbonPageGroup11.ItemLinks.Add(Me.bbHTMLInsertField)
        Me.RibbonPageGroup11.ItemLinks.Add(Me.bbHTMLInsertImage)
        Me.RibbonPageGroup11.ItemLinks.Add(Me.bbHTMLAttachFile)
        Me.RibbonPageGroup11.ItemLinks.Add(Me.bbHTMLShowCode)
        Me.RibbonPageGroup11.Name = "RibbonPageGroup11"
        Me.RibbonPageGroup11.Text = "Images and Fields"
        '
        'RibbonPageGroup15
        '
        Me.RibbonPageGroup15.ItemLinks.Add(Me.bbHTMLName)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.bbHTMLPreview)
        Me.RibbonPageGroup15.Name = "RibbonPageGroup15"
        Me.RibbonPageGroup15.Text = "Options"
        '
        'RibbonPageGroup24
        '
        Me.RibbonPageGroup24.Alignment = DevExpress.XtraBars.Ribbon.RibbonPageGroupAlignment.Far
        Me.RibbonPageGroup24.ItemLinks.Add(Me.bbSaveandCloseReminders)
        Me.RibbonPageGroup24.Name = "RibbonPageGroup24"
        Me.RibbonPageGroup24.Text = "RibbonPageGroup24"
        '
        'RibbonPageDashboard
        '
        Me.RibbonPageDashboard.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup17, Me.RibbonPageGroup18, Me.RibbonPageGroup19})
        Me.RibbonPageDashboard.ImageOptions.Image = CType(resources.GetObject("RibbonPageDashboard.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonPageDashboard.Name = "RibbonPageDashboard"
        Me.RibbonPageDashboard.Text = "Dashboard"
        Me.RibbonPageDashboard.Visible = False
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_saveDashboard)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_UndoDashboard)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Report"
        '
        'RibbonPageGroup17
        '
        Me.RibbonPageGroup17.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup17.ItemLinks.Add(Me.nu_RunDashboard)
        Me.RibbonPageGroup17.Name = "RibbonPageGroup17"
        Me.RibbonPageGroup17.Text = "Run"
        '
        'RibbonPageGroup18
        '
        Me.RibbonPageGroup18.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup18.ItemLinks.Add(Me.mnu_ColumnsDashboard)
        Me.RibbonPageGroup18.ItemLinks.Add(Me.mnu_MathDashboard)
        Me.RibbonPageGroup18.Name = "RibbonPageGroup18"
        Me.RibbonPageGroup18.Text = "Properties"
        '
        'RibbonPageGroup19
        '
        Me.RibbonPageGroup19.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup19.ItemLinks.Add(Me.mnu_CloseDashboard)
        Me.RibbonPageGroup19.Name = "RibbonPageGroup19"
        Me.RibbonPageGroup19.Text = "Close"
        '
        'RibbonPageWizard
        '
        Me.RibbonPageWizard.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup12, Me.RibbonPageGroup13, Me.RibbonPageGroup14, Me.RibbonPageGroup16})
        Me.RibbonPageWizard.Name = "RibbonPageWizard"
        Me.RibbonPageWizard.Text = "Wizard"
        '
        'RibbonPageGroup12
        '
        Me.RibbonPageGroup12.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup12.ItemLinks.Add(Me.mnu_saveTables)
        Me.RibbonPageGroup12.ItemLinks.Add(Me.mnu_TablesUndo)
        Me.RibbonPageGroup12.Name = "RibbonPageGroup12"
        Me.RibbonPageGroup12.Text = "Report"
        '
        'RibbonPageGroup13
        '
        Me.RibbonPageGroup13.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup13.ItemLinks.Add(Me.Mnu_RunTable)
        Me.RibbonPageGroup13.Name = "RibbonPageGroup13"
        Me.RibbonPageGroup13.Text = "Run"
        '
        'RibbonPageGroup14
        '
        Me.RibbonPageGroup14.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup14.ItemLinks.Add(Me.mnu_ConvertTablesToQuery)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.mnu_AddTableTables)
        Me.RibbonPageGroup14.Name = "RibbonPageGroup14"
        Me.RibbonPageGroup14.Text = "Properties"
        '
        'RibbonPageGroup16
        '
        Me.RibbonPageGroup16.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup16.ItemLinks.Add(Me.mnu_HelpTabelBuilder)
        Me.RibbonPageGroup16.ItemLinks.Add(Me.mnu_CloseTable)
        Me.RibbonPageGroup16.Name = "RibbonPageGroup16"
        Me.RibbonPageGroup16.Text = "Close"
        '
        'RibbonPageHTMLView
        '
        Me.RibbonPageHTMLView.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.XrDesignRibbonPageGroup9})
        Me.RibbonPageHTMLView.Name = "RibbonPageHTMLView"
        Me.RibbonPageHTMLView.Text = "HTML View"
        Me.RibbonPageHTMLView.Visible = False
        '
        'XrDesignRibbonPageGroup9
        '
        Me.XrDesignRibbonPageGroup9.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem47)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem48)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem49, True)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem50)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem51, True)
        Me.XrDesignRibbonPageGroup9.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.HtmlNavigation
        Me.XrDesignRibbonPageGroup9.Name = "XrDesignRibbonPageGroup9"
        Me.XrDesignRibbonPageGroup9.Text = "Navigation"
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItem1, True)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ProgressBarEditItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewBarItem48)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ZoomTrackBarEditItem1)
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 757)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1456, 22)
        '
        'StyleControlGrey
        '
        Me.StyleControlGrey.LookAndFeel.SkinName = "Office 2019 Colorful"
        Me.StyleControlGrey.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StyleControlGrey.PropertiesBar.AllowLinkLighting = False
        '
        'BarAndDockingController1
        '
        Me.BarAndDockingController1.LookAndFeel.SkinName = "Office 2019 White"
        Me.BarAndDockingController1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = False
        '
        'XrDesignMdiController1
        '
        Me.XrDesignMdiController1.ContainerControl = Nothing
        Me.XrDesignMdiController1.Controller = Me.BarAndDockingController1
        XRDesignPanelListener9.DesignControl = Me.XrDesignRibbonController1
        XRDesignPanelListener10.DesignControl = Me.XrDesignDockManager1
        XRDesignPanelListener11.DesignControl = Me.FieldListDockPanel1
        XRDesignPanelListener12.DesignControl = Me.PropertyGridDockPanel1
        XRDesignPanelListener13.DesignControl = Me.ReportExplorerDockPanel1
        XRDesignPanelListener14.DesignControl = Me.ToolBoxDockPanel1
        XRDesignPanelListener15.DesignControl = Me.GroupAndSortDockPanel1
        XRDesignPanelListener16.DesignControl = Me.ErrorListDockPanel1
        Me.XrDesignMdiController1.DesignPanelListeners.AddRange(New DevExpress.XtraReports.UserDesigner.XRDesignPanelListener() {XRDesignPanelListener9, XRDesignPanelListener10, XRDesignPanelListener11, XRDesignPanelListener12, XRDesignPanelListener13, XRDesignPanelListener14, XRDesignPanelListener15, XRDesignPanelListener16})
        Me.XrDesignMdiController1.Form = Me
        Me.XrDesignMdiController1.XtraTabbedMdiManager = Me.XrTabbedMdiManager1
        '
        'XrTabbedMdiManager1
        '
        Me.XrTabbedMdiManager1.MdiParent = Me
        Me.XrTabbedMdiManager1.View = Me.TabbedView1
        Me.XrTabbedMdiManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView110, Me.TabbedView1, Me.TabbedView109, Me.TabbedView108, Me.TabbedView107, Me.TabbedView106, Me.TabbedView105, Me.TabbedView104, Me.TabbedView103, Me.TabbedView102, Me.TabbedView101, Me.TabbedView100, Me.TabbedView99, Me.TabbedView98, Me.TabbedView97, Me.TabbedView96, Me.TabbedView95, Me.TabbedView94, Me.TabbedView93, Me.TabbedView92, Me.TabbedView91, Me.TabbedView90, Me.TabbedView89, Me.TabbedView88, Me.TabbedView87, Me.TabbedView86, Me.TabbedView85, Me.TabbedView84, Me.TabbedView83, Me.TabbedView82, Me.TabbedView81, Me.TabbedView80, Me.TabbedView79, Me.TabbedView78, Me.TabbedView77, Me.TabbedView76, Me.TabbedView75, Me.TabbedView74, Me.TabbedView73, Me.TabbedView72, Me.TabbedView71, Me.TabbedView70, Me.TabbedView69, Me.TabbedView68, Me.TabbedView67, Me.TabbedView66, Me.TabbedView65, Me.TabbedView64, Me.TabbedView63, Me.TabbedView62, Me.TabbedView61, Me.TabbedView60, Me.TabbedView59, Me.TabbedView58, Me.TabbedView57, Me.TabbedView56, Me.TabbedView55, Me.TabbedView54, Me.TabbedView53, Me.TabbedView52, Me.TabbedView51, Me.TabbedView50, Me.TabbedView49, Me.TabbedView48, Me.TabbedView47, Me.TabbedView46, Me.TabbedView45, Me.TabbedView44, Me.TabbedView43, Me.TabbedView42, Me.TabbedView41, Me.TabbedView40, Me.TabbedView39, Me.TabbedView38, Me.TabbedView37, Me.TabbedView36, Me.TabbedView35, Me.TabbedView34, Me.TabbedView33, Me.TabbedView32, Me.TabbedView31, Me.TabbedView30, Me.TabbedView29, Me.TabbedView28, Me.TabbedView27, Me.TabbedView26, Me.TabbedView25, Me.TabbedView24, Me.TabbedView23, Me.TabbedView22, Me.TabbedView21, Me.TabbedView20, Me.TabbedView19, Me.TabbedView18, Me.TabbedView17, Me.TabbedView16, Me.TabbedView15, Me.TabbedView14, Me.TabbedView13, Me.TabbedView12, Me.TabbedView11, Me.TabbedView10, Me.TabbedView9, Me.TabbedView8, Me.TabbedView7, Me.TabbedView6, Me.TabbedView5, Me.TabbedView4, Me.TabbedView3, Me.TabbedView2})
        '
        'TabbedView110
        '
        Me.TabbedView110.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView1
        '
        Me.TabbedView1.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView109
        '
        Me.TabbedView109.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView108
        '
        Me.TabbedView108.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView107
        '
        Me.TabbedView107.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView106
        '
        Me.TabbedView106.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView105
        '
        Me.TabbedView105.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView104
        '
        Me.TabbedView104.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView103
        '
        Me.TabbedView103.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView102
        '
        Me.TabbedView102.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView101
        '
        Me.TabbedView101.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView100
        '
        Me.TabbedView100.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView99
        '
        Me.TabbedView99.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView98
        '
        Me.TabbedView98.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView97
        '
        Me.TabbedView97.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView96
        '
        Me.TabbedView96.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView95
        '
        Me.TabbedView95.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView94
        '
        Me.TabbedView94.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView93
        '
        Me.TabbedView93.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView92
        '
        Me.TabbedView92.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView91
        '
        Me.TabbedView91.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView90
        '
        Me.TabbedView90.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView89
        '
        Me.TabbedView89.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView88
        '
        Me.TabbedView88.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView87
        '
        Me.TabbedView87.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView86
        '
        Me.TabbedView86.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView85
        '
        Me.TabbedView85.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView84
        '
        Me.TabbedView84.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView83
        '
        Me.TabbedView83.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView82
        '
        Me.TabbedView82.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView81
        '
        Me.TabbedView81.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView80
        '
        Me.TabbedView80.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView79
        '
        Me.TabbedView79.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView78
        '
        Me.TabbedView78.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        '
        'TabbedView77
        '
        Me.TabbedView77.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
    End Sub

End Class
