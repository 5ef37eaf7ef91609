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

        Controls.Add(usrViewContactList)
        usrViewContactList.Visible = True
        usrViewContactList.Dock = DockStyle.Fill
        usrViewContactList.BringToFront()

    End Sub


End Class
