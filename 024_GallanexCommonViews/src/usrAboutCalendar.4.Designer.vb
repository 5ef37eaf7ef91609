Partial Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnPrintWeekFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnPrintMonthFont As Janus.Windows.EditControls.UIButton
    Friend WithEvents imgToolBar As System.Windows.Forms.ImageList
    Friend WithEvents btnPaper As Janus.Windows.EditControls.UIButton
    Friend WithEvents pageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents chkMouseDrag As System.Windows.Forms.CheckBox
    Friend WithEvents chkMouseDoubleClick As System.Windows.Forms.CheckBox
    Friend WithEvents cboMouseDoubleClick As System.Windows.Forms.ComboBox
    Friend WithEvents cboMouseDrag As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UiChkHideTime As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblBannerHeight As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkInvitationStatus As System.Windows.Forms.CheckBox
    Friend WithEvents ChkInvitationAcceptedColor As System.Windows.Forms.CheckBox
    Friend WithEvents ChkInvitationTentativeColor As System.Windows.Forms.CheckBox
    Friend WithEvents lblBkgAcceptedColor As System.Windows.Forms.Label
    Friend WithEvents btnAcceptedColor As System.Windows.Forms.Button
    Friend WithEvents lblBkgTentativeColor As System.Windows.Forms.Label
    Friend WithEvents btnTentativeColor As System.Windows.Forms.Button
    Friend WithEvents cldStyle As System.Windows.Forms.ColorDialog
    Friend WithEvents Label16 As System.Windows.Forms.Label

End Class
