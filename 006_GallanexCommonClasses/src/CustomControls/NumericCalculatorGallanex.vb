' Exposes the DevExpress CalcEdit numeric calculator editor under a project class name, adding no
' behaviour of its own.
Imports DevExpress.XtraEditors

Namespace CustomControls
    <System.Drawing.ToolboxBitmap(GetType(CalcEdit))> _
    Public Class NumericCalculatorGallanex
        Inherits DevExpress.XtraEditors.CalcEdit
    End Class
End Namespace
