' A ComboBoxGallanex variant whose only change is a constructor setting the inherited
' ACTPropertyName to "ValueNumber".
Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
    Public Class ComboBoxGallanexNumber
        Inherits ComboBoxGallanex

        Sub New()
            ACTPropertyName = "ValueNumber"
        End Sub

    End Class

End Namespace
