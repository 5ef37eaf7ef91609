Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Class DashboardComponentOLP
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent

    Friend WithEvents Button1 As Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(104, 176)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 20)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "About..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DashboardComponentOLP
        '
        Me.Controls.Add(Me.Button1)
        Me.Name = "DashboardComponentOLP"
        Me.ShowFooter = True
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.ResumeLayout(False)

        ' The opportunity list the component refreshes and filters, made as the task list component makes its list (nothing
        ' made it: the component showed an empty frame).
        Me.UsrViewOpportunityList = New UsrViewOpportunityList(ACTApp, ACTApp.ActFramework, EntityViewMode.Dashboard, EntityTabMode.Grid)
        Me.Controls.Add(UsrViewOpportunityList)
        UsrViewOpportunityList.Visible = True
        UsrViewOpportunityList.Dock = DockStyle.Fill
        UsrViewOpportunityList.BringToFront()

    End Sub

End Class
