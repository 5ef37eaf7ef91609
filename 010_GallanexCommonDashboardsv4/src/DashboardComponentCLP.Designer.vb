Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Class DashboardComponentCLP
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.SuspendLayout()

        '
        'DashboardComponentCLP
        '
        Me.Name = "Gallanex_usrViewContactList"
        Me.ShowFooter = True
        Me.ResumeLayout(False)

        ' The contact list the designer places, made as the plug-in makes its contact list (the plug-in's preferences
        ' folder) in the dashboard's mode, as the task list component makes its list; nothing made it, so placing the
        ' component threw a NullReferenceException.
        usrViewContactList = New usrViewGeneric(ACTApp, ACTApp.ActFramework, EntityViewMode.Dashboard, EntityTabMode.Grid, HostApplicationType.ACTDashBoard, ACTData.ACTTableName.CONTACT, "Contact",
                                                New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", ACTApp.ActFramework.SupplementalFileManager.Workgroup.Path.ToString), True, String.Empty, String.Empty, "\" & Name & "\")
        Controls.Add(usrViewContactList)
        usrViewContactList.Visible = True
        usrViewContactList.Dock = DockStyle.Fill
        usrViewContactList.BringToFront()

    End Sub


End Class
