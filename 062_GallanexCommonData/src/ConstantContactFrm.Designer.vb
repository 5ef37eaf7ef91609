Partial Class ConstantContactFrm
    Inherits System.Windows.Forms.Form

    Private txtClientId As System.Windows.Forms.TextBox
    Private txtRedirectUri As System.Windows.Forms.TextBox
    Private cboLists As System.Windows.Forms.ComboBox
    Private txtLog As System.Windows.Forms.TextBox
    Private btnSave As System.Windows.Forms.Button
    Private btnConnect As System.Windows.Forms.Button
    Private btnLoadLists As System.Windows.Forms.Button
    Private btnPushCurrent As System.Windows.Forms.Button
    Private btnPushCurrentList As System.Windows.Forms.Button
    Private chkRequireConsent As System.Windows.Forms.CheckBox
    Private txtConsentField As System.Windows.Forms.TextBox

End Class
