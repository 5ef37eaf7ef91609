' Declares three date-picker controls that all inherit the same base picker. One is a time-only
' picker whose private InitializeComponent turns on both time flags; the other two declare no
' members here and differ only in toolbox bitmap.
Imports Janus.Windows.CalendarCombo
Imports Act.Framework.CustomEntities

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
Partial Public Class CalendarComboGallanex
    Inherits DateTimePickerGallanex

End Class

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class TimePicker
    Inherits DateTimePickerGallanex

    Private Sub InitializeComponent()
        Me.ShowOnlyTime = True
        Me.ShowTime = True
    End Sub


End Class

''' <summary>
''' Adds nothing to DateTimePickerGallanex beyond its name and toolbox bitmap.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
Public Class CalendarCombo
    Inherits DateTimePickerGallanex

End Class

End Namespace
