Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

End Class
