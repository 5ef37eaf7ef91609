Namespace CustomControlsWeb

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxDecimalGallanex
    Inherits TextBoxNumericGallanex

#Region " New"

    Public Sub New()
        ' Switches the inherited value type to Janus Decimal; everything else comes from
        ' TextBoxNumericGallanex.
        Me.ValueType = Janus.Web.GridEX.NumericEditValueType.Decimal
    End Sub

#End Region

End Class
End Namespace
