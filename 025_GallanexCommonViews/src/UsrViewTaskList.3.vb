' Brings in the namespaces for this part of the user control and declares one shared DataSet
' field, which other code in the class can read, replace or handle events from.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.Win32.TaskScheduler

Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Controls
Imports Gallanex.Common.Core
Imports Gallanex.Common.Enumerations
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Enumerations.SystemEnumerations


#End Region

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Because the field is declared WithEvents, methods in the class can handle this DataSet's
    ''' events through Handles clauses, and assigning a new DataSet here moves those handlers to the
    ''' new instance.
    ''' </summary>
    Public WithEvents oDSTasks As System.Data.DataSet
#End Region
End Class
