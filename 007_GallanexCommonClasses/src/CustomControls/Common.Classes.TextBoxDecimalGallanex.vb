' Numeric text box whose constructor fixes the inherited value type to Decimal.
Namespace CustomControls
    <ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
     Public Class TextBoxDecimalGallanex
		Inherits TextBoxNumericGallanex

		Sub New()
			MyBase.New()
			' Runs after the base constructor, so it replaces any value type set there.
			Me.ValueType = Janus.Windows.GridEX.NumericEditValueType.Decimal
		End Sub

	End Class

End Namespace
