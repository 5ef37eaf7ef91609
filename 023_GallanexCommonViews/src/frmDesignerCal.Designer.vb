<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents UiColorButtonMonthAlt As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents ImageListWizard As System.Windows.Forms.ImageList
    Friend WithEvents UiColorButtonDay As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cboBottomTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents nudBottomTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboTimescaleTiers As System.Windows.Forms.ComboBox
    Friend WithEvents cboMiddleTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents grbBottomTier As System.Windows.Forms.GroupBox
    Friend WithEvents cboBottomTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ImageListGridEx As System.Windows.Forms.ImageList
    Friend WithEvents fontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents colorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents cldStyle As System.Windows.Forms.ColorDialog
    Friend WithEvents pageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents btnPaper As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiColorButtonDayNon As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiColorButtonMonth As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents ImageListTab As System.Windows.Forms.ImageList
    Friend WithEvents TabSchedule As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlScheduleFontColor As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkUniquePanelsPosition As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents lblDayViewFont As System.Windows.Forms.Label
    Friend WithEvents lblDayColor As System.Windows.Forms.Label
    Friend WithEvents lblMonthFont As System.Windows.Forms.Label
    Friend WithEvents lblMonthColor As System.Windows.Forms.Label
    Friend WithEvents btnDayFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblWeekFont As System.Windows.Forms.Label
    Friend WithEvents btnMonthFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblDayFont As System.Windows.Forms.Label
    Friend WithEvents btnDayColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnWeekColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnDayViewColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblDayViewColor As System.Windows.Forms.Label
    Friend WithEvents btnWeekfont As Janus.Windows.EditControls.UIButton
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrintDateHeadingFont As System.Windows.Forms.Label
    Friend WithEvents btnPrintDayFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblPrintMonthFont As System.Windows.Forms.Label
    Friend WithEvents btnPrintWeekFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblPrintWeekFont As System.Windows.Forms.Label
    Friend WithEvents lblPrintDayFont As System.Windows.Forms.Label
    Friend WithEvents btnPrintMonthFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnHeading As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnMonthColor As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblWeekColor As System.Windows.Forms.Label
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents btnDayViewFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiColorButtonWeek As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents pnlScheduleDayWeek As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cboHourFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblBannerHeight As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTimeIncrements As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents radBtn24 As System.Windows.Forms.RadioButton
    Friend WithEvents cboDayEndHour As System.Windows.Forms.ComboBox
    Friend WithEvents uitbarBannerHeight As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents cboDayStartHour As System.Windows.Forms.ComboBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents radBtn12 As System.Windows.Forms.RadioButton
    Friend WithEvents uitbarTimeIncrements As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents pnlScheduleWeekMonth As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UiChkHideIconAndText As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkHideTime As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAppointmentHeight As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfWeeks As System.Windows.Forms.Label
    Friend WithEvents chkCompressWeenEnds As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uitbarAppointmentHeight As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents uitbarNumberOfWeeks As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents UiChkGradientFill As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uichkUseSuperTooltips As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TabMultiColumn As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlMultiColumnResourceTracking As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents UiChkDisplayMultipleResources As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents UiChkDisplayUnAssignedColumn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlMultiColumnSideBySide As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UiColorButtonUsers As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiRadioAll As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiBtnColumnsMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiChkColumnsTaskListFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiRadioPriorityName As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiChkColumnsOnMonthly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lstOrder As System.Windows.Forms.ListBox
    Friend WithEvents UiRadioUser As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioOpportunity As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiBtnColumnsMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiRadioProject As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioType As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uibtnManagerResources As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnACTResources As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents UiRadioResources As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents TabHoliday As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlInvitations As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblBkgTentativeColor As System.Windows.Forms.Label
    Friend WithEvents chkInvitationShow As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnTentativeColor As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents chkInvitationStatus As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInvitationAccept As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblBkgAcceptedColor As System.Windows.Forms.Label
    Friend WithEvents ChkInvitationAcceptedColor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkInvitationTentativeColor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnAcceptedColor As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents pnlHolidays As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UiColorButtonHoliday As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents GridEX_Google As Janus.Windows.GridEX.GridEX
    Friend WithEvents pnlPopups As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uichkUseSuperTooltipsStanard As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uichkUseSuperTooltipsExtened As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblSuperTooltipFooterFont As System.Windows.Forms.Label
    Friend WithEvents lblSuperTooltipFont As System.Windows.Forms.Label
    Friend WithEvents btnSuperTooltipFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnSuperTooltipFooterFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents TabGenerals As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlGeneralWorkWeek As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cboFirstDay As System.Windows.Forms.ComboBox
    Friend WithEvents chkTuesday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboFirstWeek As System.Windows.Forms.ComboBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents chkThursday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSaturday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSunday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMonday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFriday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWednesday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlGeneralNavigation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkSelectionStyle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWeekNumbers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllowDrop As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBolden As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlGeneralMouse As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkAppointmentStopDrag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboMouseDrag As System.Windows.Forms.ComboBox
    Friend WithEvents cboMouseDoubleClick As System.Windows.Forms.ComboBox
    Friend WithEvents chkMouseDoubleClick As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMouseDrag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlTimelineScale As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkAutoAdjustTimeline As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents grbMiddleTier As System.Windows.Forms.GroupBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents nudMiddleTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cboMiddleTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents nudSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents grbTopTier As System.Windows.Forms.GroupBox
    Friend WithEvents cboTopTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudTopTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboTopTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TabTimeLines As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlTimelineOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UiBtnFormatTimeLineView As Janus.Windows.EditControls.UIButton
    Friend WithEvents CheckBox1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageListPlusMinus As System.Windows.Forms.ImageList
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlScheduleColor As DevExpress.XtraEditors.GroupControl
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents TabStyle As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkLockFilterPanels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowCleared As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowOutlookTasks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHideTimeless As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowPrivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseACTColors As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkProjectMasterSwitch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboCustomTables As System.Windows.Forms.ComboBox
    Public Shared Event PreferencesSaved As CustomEventArgs
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Private ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Private PreferencesToolkit As Gallanex.Common.Classes.Preferences_Impact
    Private mOrderItems As System.Collections.ArrayList
    Private mVisibleFieldsColumns As System.Collections.ArrayList
    Private mVisibleFieldsPopUp As System.Collections.ArrayList
    Private mAvailableFieldsContacts As System.Collections.ArrayList
    Private PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode
    Private Timeline1 As Janus.Windows.TimeLine.TimeLine
    Private drEntityProject As System.Data.DataRow
    Private strFieldsProject As String()
    Private _dayFont As System.Drawing.Font
    Private _monthFont As System.Drawing.Font
    Private _weekFont As System.Drawing.Font
    Private _dayViewFont As System.Drawing.Font
    Private _tooltipFont As System.Drawing.Font
    Private _tooltipFooterFont As System.Drawing.Font
    Private _PrintDayFont As System.Drawing.Font
    Private _PrintMonthFont As System.Drawing.Font
    Private _PrintWeekFont As System.Drawing.Font
    Private _PrintDateHeadingFont As System.Drawing.Font
    Private _PrintHeaderFont As System.Drawing.Font
    Private _PrintFooterFont As System.Drawing.Font
    Private _GridEx As Janus.Windows.GridEX.GridEX
    Friend WithEvents chkProjectMasterSwitchTimeLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProjectMasterSwitchCalendar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProjectMasterSwitchTimeLineHide As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TabProjects As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboDataEntry As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cboLabel2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboStartDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboLabel1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboEndDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents pnlProjectOptions As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cboGroup4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblDayColums As System.Windows.Forms.Label
    Friend WithEvents numDayColums As System.Windows.Forms.NumericUpDown
End Class
