Namespace CustomControls

<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
Partial Public Class CalendarComboGallanex

End Class

End Namespace
