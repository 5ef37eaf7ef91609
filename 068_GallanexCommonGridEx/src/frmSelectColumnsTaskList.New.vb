' The constructor of frmSelectColumnsTaskList that its callers use (Views' task list and calendar):
' no folder's copy of the form holds one. It keeps the host, the grid whose columns the dialog edits,
' the project entity's name and the calendar preferences (Nothing from the task list).
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes

Partial Public Class frmSelectColumnsTaskList

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Gridex As Janus.Windows.GridEX.GridEX, ByVal ProjectEntityName As String, ByVal PreferencesCVP As Preferences_Calendar)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.GridEx = Gridex
        Me.ProjectEntityName = ProjectEntityName
        Me.PreferencesCVP = PreferencesCVP
    End Sub

End Class
