Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Class DashboardComponentTLP
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'DashboardComponentTLP
        '
        Me.Name = "Gallanex_UsrViewTaskListDashBoard"
        Me.ShowFooter = True
        Me.ResumeLayout(False)

        Me.UsrViewTaskListDashBoard = New UsrViewTaskList(ACTApp, ACTApp.ActFramework, EntityViewMode.Dashboard, EntityTabMode.Grid, "\" & Name & "\")
        Me.Controls.Add(UsrViewTaskListDashBoard)
        UsrViewTaskListDashBoard.Visible = True
        UsrViewTaskListDashBoard.Dock = DockStyle.Fill
        UsrViewTaskListDashBoard.BringToFront()
    End Sub

End Class
