' Gives this Windows Forms user control one public Boolean setting that callers can read or set.
Imports Gallanex.Common
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Enums
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit.Properties
Imports Gallanex.UI.Cubes
Imports Gallanex.Common.Toolkit.Classes
Imports Gallanex.Common.Toolkit.Controls
Imports Janus.Windows.GridEX

Partial Class usrViewGeneric

    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' An auto-implemented property, so its value starts as False until a caller sets it.
    ''' </summary>
    Public Property HideIconsGDIError As Boolean


End Class
