Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.UI.Controls
Imports Gallanex.Common.Views.Resources.Constants
Imports Act.UI.Command
Imports Gallanex.Common.Classes
Imports Act.Shared

Imports Gallanex.Common.Views.Enums

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

End Class
