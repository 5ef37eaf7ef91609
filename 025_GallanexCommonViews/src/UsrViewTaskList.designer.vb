Imports DevExpress.XtraEditors
Imports Act.Framework.Shared
Imports Act.Framework.Core
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing.Printing
Imports Gallanex.Common.ImportEngine

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ACTActivity As System.Data.DataColumn
    Friend WithEvents mnuACT_Create_lookupReveresed As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Create_lookupReveresed1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAddNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAddNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents DataColumn238 As System.Data.DataColumn
    Friend WithEvents Separator48 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_TagMode1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_editMode1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewCardStyle3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator49 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ExportTo2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachto As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToContact As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToCompanies As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToGroups As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToProject1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator19 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToContacts1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToCompanies1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToGroups1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachToProject As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachto1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uichkAllContacts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnSaveList As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSaveLookup As Janus.Windows.EditControls.UIButton
    Friend WithEvents mnuChange As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_editMode2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_TagMode2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator30 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewToolbar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator15 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgInvitationStatus As System.Windows.Forms.ImageList
    Friend WithEvents mnuACT_Schedule_Series As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenuOLD As System.Windows.Forms.ImageList
    Friend WithEvents mnuMapIt1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Customize_columns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SORT3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GROUPBY3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ViewDetails2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Reschedule_Calendar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ReAssignUser2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChange2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ViewDetails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Reschedule1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_ReAssignUser1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator16 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChange1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColor3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelDetailsOptions As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDetailsViewContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GridEXOptionsDetails As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiBtnMoreOptions As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiPanelDetailsTypes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDetailsTypesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroup1 As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents GridEXTypesDetails As Janus.Windows.GridEX.GridEX
    Friend WithEvents mnuOptions_General As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents mnu_Layout_DropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents pnlGridExActivities As System.Windows.Forms.Panel
    Friend WithEvents ACTRefreshMenu As Act.UI.Core.CommandBarControl
    Friend WithEvents mnuOptions3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAttachtoUnattach As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuQuery1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMapIt2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator17 As Janus.Windows.UI.CommandBars.UICommand

    Public Event MasterSwitchChanged As EventHandler
    Friend Shared dsGridEx As New DataSet
    ' docToPrint is declared (and made) in usrViewTaskList.2.vb.

End Class
