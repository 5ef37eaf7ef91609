' Creates a numeric text box whose inherited ValueType is set to the Janus.Web.GridEX Decimal type
' on construction.
Imports System.Windows.Forms
Namespace CustomControlsWeb

    <ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxDecimalGallanex
        Inherits TextBoxNumericGallanex

        Public Sub New()
            MyBase.New()
            Me.ValueType = Janus.Web.GridEX.NumericEditValueType.Decimal
        End Sub

    End Class
End Namespace
