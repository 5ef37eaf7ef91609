' The visual style manager that the task list (and the main plug-in) keep a field of: no folder
' declares it, and nothing calls a member of it; a control that holds the views' visual style.
Public Class usrVisualStyleManager
    Inherits System.Windows.Forms.UserControl

End Class
