Partial Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl


    Friend WithEvents BaseTeamCommand As Janus.Windows.UI.CommandBars.UICommand
    Public Event MasterSwitchChanged As System.EventHandler
    Private NewRootTable As Boolean
    Private SupportSQLSelect As Boolean
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
    Private MyHostApplication As Object
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList
    Friend PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact
    Friend oDSOpportunityID As Gallanex.Common.GridEx.Rules
    Friend oDSTasksColorsRules As Gallanex.Common.GridEx.Rules
    Friend oDSOpportunityStatus As Gallanex.Common.GridEx.Rules
    Friend oDSOpportunityProcess As Gallanex.Common.GridEx.Rules
    Friend oDSOpportunityProductList As Gallanex.Common.GridEx.Rules
    Friend oDSTasksDates As Gallanex.Common.GridEx.Rules
    Friend oDSTasksAvailUsers As Gallanex.Common.GridEx.Rules
    Friend oDSTasksOptions As Gallanex.Common.GridEx.Rules
    Friend AryOpportunityColorRules As ArrayList
    Friend AryOpportuityStatus As ArrayList
    Friend AryOpportuityProductList As ArrayList
    Friend AryOpportunityDates As ArrayList
    Friend AryTaskAvailUsers As ArrayList
    Friend AryTaskOptions As ArrayList
    Private WithEvents docToPrint As Drawing.Printing.PrintDocument
    Friend ExpandMode As Integer
    Friend oProgressBar As Gallanex.Common.Utilities.frmProgressBar
    Friend BindSelectors As Boolean
    Friend FieldChooserX As Integer
    Friend FieldChooserY As Integer
    Friend NextNumberFormOpen As Boolean
    Friend LastRefreshDatTime As Date
    Private NeedToRefreshAfterSelectingMultiples As Boolean
    Friend usrGridExOpps As usrGridExOpps
    Friend WithEvents usrProcessTreeView As TriStateTreeView
    Friend SkipRefresh As Boolean
    Friend ACTDatabaseOutOfSync As Boolean
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents oDSOpportunities As System.Data.DataSet
    Friend WithEvents Opportunities As System.Data.DataTable
    Friend WithEvents DataColumn As System.Data.DataColumn
    Friend WithEvents Products As System.Data.DataTable
    Friend WithEvents DataColumn159 As System.Data.DataColumn
    Friend WithEvents DataColumn160 As System.Data.DataColumn
    Friend WithEvents DataColumn161 As System.Data.DataColumn
    Friend WithEvents DataColumn162 As System.Data.DataColumn
    Friend WithEvents DataColumn163 As System.Data.DataColumn
    Friend WithEvents DataColumn165 As System.Data.DataColumn
    Friend WithEvents DataColumn166 As System.Data.DataColumn
    Friend WithEvents DataColumn167 As System.Data.DataColumn
    Friend WithEvents DataColumn168 As System.Data.DataColumn
    Friend WithEvents DataColumn169 As System.Data.DataColumn
    Friend WithEvents DataColumn170 As System.Data.DataColumn
    Friend WithEvents DataColumn171 As System.Data.DataColumn
    Friend WithEvents DataColumn172 As System.Data.DataColumn
    Friend WithEvents DataColumn173 As System.Data.DataColumn
    Friend WithEvents DataColumn174 As System.Data.DataColumn
    Friend WithEvents DataColumn175 As System.Data.DataColumn
    Friend WithEvents DataColumn176 As System.Data.DataColumn
    Friend WithEvents DataColumn183 As System.Data.DataColumn
    Private WithEvents uiOpportunityListToolbar As Janus.Windows.UI.CommandBars.UICommandBar
    Private WithEvents mnuNewOpp1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCloseMultiples1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator16 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColor1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator17 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDocuments1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator18 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQuery1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator19 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator20 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSort1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuGroupBy1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuExpand2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCollapse2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator21 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuOptions1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator22 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuRefreshOpportunityList1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator23 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2EXCEL2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents PRINT1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator24 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelp1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColor As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents COLOR As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuRefreshOpportunityList As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Export As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2EXCEL1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2EXCELCOLOR1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2OTHER1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents FILTER As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents FILTEROFF As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColorRules As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSort As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuGroupBy As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHeader As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAppearence As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuExpandCollapse As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuExpand1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCollapse1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuExpand As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCollapse As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2EXCEL As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2EXCELCOLOR As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents EXPORT2OTHER As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents RESETPANELS As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuReschedule As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_ViewDetails As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Send_activity_email As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuUpdateMultiples As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Erase_Multiple_Activities As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuGotoContact As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCreateLookup As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Filter_Task_list As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Customize_columns As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_ReAssignUser As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Help As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents RESETPANELS1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Reschedule_Calendar As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_editMode As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_TagMode As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_ExportTo As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_viewCardStyle As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_viewToolbar As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_viewFilterPanel As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectMultiple As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectorRefresh As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuChange As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuChangePriority As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuChangeType As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuChangeRegarding As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuFilter As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSortDescending As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSortAscending As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsBestFit As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsBestFitAll As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsAutoFit As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsFrozen As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnEditDetails As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCreateLookupReveresed As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsAddNew As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDocuments As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDocumentCreate As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDocumentEmail As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDocumentsAdd As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDocumentsOpen As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuModes As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_editMode1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_TagMode1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQuery As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryNew1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQuerySave1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryFilterRow1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryManage1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryClear1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryNew As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQuerySave As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryFilterRow As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryManage As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQueryClear As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumns As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnSetNew1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnSetSave1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsCustomize1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnSetManager1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnSetNew As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnSetSave As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsCustomize As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnSetManager As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuOptions As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_editMode2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_TagMode2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHeader1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAppearence1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_viewToolbar1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_ExportTo1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_viewCardStyle1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents RESETPANELS2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelp As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelpInteractive1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelpPDF1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelpForum1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAbout1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelpInteractive As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelpPDF As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuHelpForum As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAbout As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuEdit As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDelete As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachto As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToProject1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator15 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToContact1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToCompanies1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToGroups1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToContact As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToCompanies As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToGroups As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuAttachToProject As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuOpenParent As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectTeams As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuProductListFilter As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuProductListFilterName1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuProductListFilterItemNumber1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuProductListFilterName As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuProductListFilterItemNumber As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCreateLookupReversed As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDockedManager As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuNewOpp As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ContextMenuACT As Janus.Windows.UI.CommandBars.UIContextMenu
    Private WithEvents mnuCloseMultiples2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator28 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuLookupReveresed1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator29 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator30 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_viewToolbar2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents RESETPANELS3 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator31 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ContextMenuDates As Janus.Windows.UI.CommandBars.UIContextMenu
    Private WithEvents mnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator32 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectMultiple1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator33 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectorRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ContextMenuColumns As Janus.Windows.UI.CommandBars.UIContextMenu
    Private WithEvents mnuSortAscending1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSortDescending1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator34 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsBestFitAll1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsAutoFit1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator35 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnEditDetails1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsAddNew1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsFrozen1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator36 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Customize_columns2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ContextMenuPanelUsersTeams As Janus.Windows.UI.CommandBars.UIContextMenu
    Private WithEvents mnuSelectAll2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectNone2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectTeams1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator37 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectorRefresh2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ContextMenuProductList As Janus.Windows.UI.CommandBars.UIContextMenu
    Private WithEvents mnuSelectAll3 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectNone3 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator38 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuProductListFilter1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator39 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectMultiple2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents Separator40 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSelectorRefresh3 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsDuplicate As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuColumnsDuplicate1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDuplicate As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuNewOpp2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuEdit2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDelete2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuDuplicate1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCustomize As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ACT_Customize_columns3 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuSort2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuGroupBy2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuQuery2 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuCustomize1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents mnuACT_Create_lookupReveresed1 As Janus.Windows.UI.CommandBars.UICommand
    Private WithEvents ImgPanels As System.Windows.Forms.ImageList

    Private RTFBox As System.Windows.Forms.RichTextBox

    Private _EntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents UibtnCloseTagMode As Janus.Windows.EditControls.UIButton
    Private WithEvents DataColumn114 As System.Data.DataColumn
    Private _EntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

    Private components As System.ComponentModel.IContainer
    Friend WithEvents uiPanelStatus As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents ImageListCheckStates As System.Windows.Forms.ImageList
    Friend WithEvents DataColumn164 As System.Data.DataColumn
    Friend WithEvents uiPanelFilter As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiPanelFilterContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents FilterEditor1 As Janus.Windows.FilterEditor.FilterEditor
    Friend WithEvents oDSProducts As System.Data.DataSet
    Friend WithEvents DataTable2 As System.Data.DataTable
    Friend WithEvents DataColumn224 As System.Data.DataColumn
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents uiPanelProductList As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelProductListContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEXProductList As Janus.Windows.GridEX.GridEX
    Friend WithEvents Tasks As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents DataColumn26 As System.Data.DataColumn
    Friend WithEvents DataColumn27 As System.Data.DataColumn
    Friend WithEvents DataColumn28 As System.Data.DataColumn
    Friend WithEvents DataColumn29 As System.Data.DataColumn
    Friend WithEvents DataColumn30 As System.Data.DataColumn
    Friend WithEvents DataColumn31 As System.Data.DataColumn
    Friend WithEvents DataColumn32 As System.Data.DataColumn
    Friend WithEvents DataColumn33 As System.Data.DataColumn
    Friend WithEvents DataColumn34 As System.Data.DataColumn
    Friend WithEvents DataColumn35 As System.Data.DataColumn
    Friend WithEvents DataColumn36 As System.Data.DataColumn
    Friend WithEvents DataColumn37 As System.Data.DataColumn
    Friend WithEvents DataColumn38 As System.Data.DataColumn
    Friend WithEvents DataColumn39 As System.Data.DataColumn
    Friend WithEvents DataColumn40 As System.Data.DataColumn
    Friend WithEvents DataColumn41 As System.Data.DataColumn
    Friend WithEvents DataColumn42 As System.Data.DataColumn
    Friend WithEvents DataColumn43 As System.Data.DataColumn
    Friend WithEvents DataColumn44 As System.Data.DataColumn
    Friend WithEvents DataColumn45 As System.Data.DataColumn
    Friend WithEvents DataColumn46 As System.Data.DataColumn
    Friend WithEvents DataColumn47 As System.Data.DataColumn
    Friend WithEvents DataColumn48 As System.Data.DataColumn
    Friend WithEvents DataColumn49 As System.Data.DataColumn
    Friend WithEvents DataColumn50 As System.Data.DataColumn
    Friend WithEvents DataColumn51 As System.Data.DataColumn
    Friend WithEvents DataColumn52 As System.Data.DataColumn
    Friend WithEvents DataColumn53 As System.Data.DataColumn
    Friend WithEvents DataColumn54 As System.Data.DataColumn
    Friend WithEvents DataColumn55 As System.Data.DataColumn
    Friend WithEvents DataColumn56 As System.Data.DataColumn
    Friend WithEvents DataColumn57 As System.Data.DataColumn
    Friend WithEvents DataColumn58 As System.Data.DataColumn
    Friend WithEvents DataColumn59 As System.Data.DataColumn
    Friend WithEvents DataColumn60 As System.Data.DataColumn
    Friend WithEvents DataColumn61 As System.Data.DataColumn
    Friend WithEvents DataColumn62 As System.Data.DataColumn
    Friend WithEvents DataColumn63 As System.Data.DataColumn
    Friend WithEvents DataColumn64 As System.Data.DataColumn
    Friend WithEvents DataColumn65 As System.Data.DataColumn
    Friend WithEvents DataColumn66 As System.Data.DataColumn
    Friend WithEvents DataColumn67 As System.Data.DataColumn
    Friend WithEvents DataColumn68 As System.Data.DataColumn
    Friend WithEvents DataColumn69 As System.Data.DataColumn
    Friend WithEvents DataColumn70 As System.Data.DataColumn
    Friend WithEvents DataColumn71 As System.Data.DataColumn
    Friend WithEvents DataColumn72 As System.Data.DataColumn
    Friend WithEvents DataColumn73 As System.Data.DataColumn
    Friend WithEvents DataColumn74 As System.Data.DataColumn
    Friend WithEvents DataColumn75 As System.Data.DataColumn
    Friend WithEvents DataColumn76 As System.Data.DataColumn
    Friend WithEvents DataColumn77 As System.Data.DataColumn
    Friend WithEvents DataColumn78 As System.Data.DataColumn
    Friend WithEvents DataColumn79 As System.Data.DataColumn
    Friend WithEvents DataColumn80 As System.Data.DataColumn
    Friend WithEvents DataColumn81 As System.Data.DataColumn
    Friend WithEvents DataColumn82 As System.Data.DataColumn
    Friend WithEvents DataColumn83 As System.Data.DataColumn
    Friend WithEvents DataColumn84 As System.Data.DataColumn
    Friend WithEvents DataColumn85 As System.Data.DataColumn
    Friend WithEvents DataColumn86 As System.Data.DataColumn
    Friend WithEvents DataColumn87 As System.Data.DataColumn
    Friend WithEvents DataColumn88 As System.Data.DataColumn
    Friend WithEvents DataColumn89 As System.Data.DataColumn
    Friend WithEvents DataColumn90 As System.Data.DataColumn
    Friend WithEvents DataColumn91 As System.Data.DataColumn
    Friend WithEvents DataColumn92 As System.Data.DataColumn
    Friend WithEvents DataColumn93 As System.Data.DataColumn
    Friend WithEvents DataColumn94 As System.Data.DataColumn
    Friend WithEvents DataColumn95 As System.Data.DataColumn
    Friend WithEvents DataColumn96 As System.Data.DataColumn
    Friend WithEvents DataColumn97 As System.Data.DataColumn
    Friend WithEvents DataColumn98 As System.Data.DataColumn
    Friend WithEvents DataColumn99 As System.Data.DataColumn
    Friend WithEvents DataColumn100 As System.Data.DataColumn
    Friend WithEvents DataColumn101 As System.Data.DataColumn
    Friend WithEvents DataColumn102 As System.Data.DataColumn
    Friend WithEvents DataColumn103 As System.Data.DataColumn
    Friend WithEvents DataColumn104 As System.Data.DataColumn
    Friend WithEvents DataColumn105 As System.Data.DataColumn
    Friend WithEvents DataColumn106 As System.Data.DataColumn
    Friend WithEvents DataColumn107 As System.Data.DataColumn
    Friend WithEvents DataColumn108 As System.Data.DataColumn
    Friend WithEvents DataColumn109 As System.Data.DataColumn
    Friend WithEvents DataColumn110 As System.Data.DataColumn
    Friend WithEvents DataColumn111 As System.Data.DataColumn
    Friend WithEvents DataColumn112 As System.Data.DataColumn
    Friend WithEvents DataColumn113 As System.Data.DataColumn
    Friend WithEvents DataColumn115 As System.Data.DataColumn
    Friend WithEvents DataColumn116 As System.Data.DataColumn
    Friend WithEvents DataColumn231 As System.Data.DataColumn
    Friend WithEvents DataColumn233 As System.Data.DataColumn
    Friend WithEvents DataColumn234 As System.Data.DataColumn
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents ACTActivity As System.Data.DataColumn
    Friend WithEvents DataColumn238 As System.Data.DataColumn
    Friend WithEvents Contacts As System.Data.DataTable
    Friend WithEvents DataColumn237 As System.Data.DataColumn
    Friend WithEvents DataColumn240 As System.Data.DataColumn
    Friend WithEvents DataColumn239 As System.Data.DataColumn
    Friend WithEvents GridEX_FilesDataRules As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnSaveLookup As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSaveList As Janus.Windows.EditControls.UIButton
    Friend WithEvents uichkAllContacts As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Private WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Private WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents UiPanelGroup2 As Janus.Windows.UI.Dock.UIPanelGroup
    Private WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Private WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Private WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Private WithEvents PanelTagMode As System.Windows.Forms.Panel
    Friend WithEvents uiBtnRemoveSelected As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibuttonLookupSelected As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiButtonTagAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnUntagAll As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiPanelStatusContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelColorRules As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelColorRulesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelDates As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDatesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEXStatus As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXDateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEX_Options As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXAvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents PanelLeft As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PanelMiddle As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PanelRight As System.Windows.Forms.StatusBarPanel
    Friend WithEvents uiPanelProcess As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelProcessContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelOpportunities As System.Windows.Forms.Panel


    Dim mGroupState As System.Collections.Hashtable


End Class
