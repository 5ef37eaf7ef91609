Imports Act.Framework
Imports Act.Framework.Data
Imports Act.Framework.DateFunctions
Imports Act.Framework.ActToGoogleInterface
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Data
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.Core
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Gallanex.UI.Core

Imports Gallanex.UI
Imports Janus.Windows.UI.CommandBars


Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region

End Class
