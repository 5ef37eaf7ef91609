Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Class DashboardComponentCVP
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.SuspendLayout()

        '
        'DashboardComponentCVP
        '
        Me.Name = "Gallanex_UsrViewCalendarDashBoard"
        Me.ShowFooter = True
        Me.ResumeLayout(False)

        UsrViewCalendarDashBoard = New UsrViewCalendar(ACTApp, ACTApp.ActFramework, EntityViewMode.Dashboard, EntityTabMode.Grid, UsrViewCalendar.ScheduleMode.MonthView)

        Me.Controls.Add(UsrViewCalendarDashBoard)
        UsrViewCalendarDashBoard.Visible = True
        UsrViewCalendarDashBoard.Dock = DockStyle.Fill
        UsrViewCalendarDashBoard.BringToFront()

    End Sub

End Class
