''' <summary>
''' Declares an empty form class that adds no members or handlers here.
''' </summary>
Public Class frmColorPicker

End Class
