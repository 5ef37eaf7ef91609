' A ComboBoxGallanex variant whose only change is a constructor setting the inherited
' ACTPropertyName to "ValueDecimal".
Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
    Public Class ComboBoxGallanexCurrency
        Inherits ComboBoxGallanex

        Sub New()
            ACTPropertyName = "ValueDecimal"
        End Sub

    End Class

End Namespace
