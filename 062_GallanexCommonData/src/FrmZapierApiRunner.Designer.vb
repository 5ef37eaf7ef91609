Partial Class FrmZapierApiRunner
    Inherits Form

    Private cboPreset As ComboBox
    Private txtUrl As TextBox
    Private cboMethod As ComboBox

    Private cboAuthMode As ComboBox
    Private txtBearerToken As TextBox
    Private txtApiKeyHeaderName As TextBox
    Private txtApiKeyValue As TextBox

    Private txtCustomHeaders As TextBox
    Private txtMessage As TextBox
    Private txtBodyJson As TextBox

    Private txtResponse As TextBox
    Private txtStatus As TextBox

    Private btnSave As Button
    Private btnApplyPreset As Button
    Private btnSend As Button
    Private btnSendCurrentContact As Button
    Private btnSendCurrentList As Button
    Private btnInsertContactTemplate As Button
    Private btnClearResponse As Button

End Class
