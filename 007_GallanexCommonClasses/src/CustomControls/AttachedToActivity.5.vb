Option Strict On
Option Explicit On

Namespace CustomControls

  Partial Public Class AttachedToActivity
    Inherits System.Windows.Forms.UserControl

  End Class

End Namespace
