''' <summary>
''' A form with no controls or logic of its own. Everything comes from FormGallanex.
''' </summary>
Public Class frmPostalCode
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

End Class
