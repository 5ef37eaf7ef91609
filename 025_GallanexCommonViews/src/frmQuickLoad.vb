' Declares the frmQuickLoad class, and its body here adds no members.
Imports Gallanex.Common.Classes

Public Class frmQuickLoad
End Class
