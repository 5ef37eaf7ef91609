Option Strict On
Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ComboBoxGallanexNumber
    Inherits ComboBoxGallanex

    ''' <summary>
    ''' Only the bound property differs: ValueNumber here, ValueDecimal in ComboBoxGallanexCurrency.
    ''' </summary>
    Public Sub New()
        ACTPropertyName = "ValueNumber"
    End Sub

End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ComboBoxGallanexCurrency
    Inherits ComboBoxGallanex

    Public Sub New()
        ACTPropertyName = "ValueDecimal"
    End Sub

End Class
End Namespace
