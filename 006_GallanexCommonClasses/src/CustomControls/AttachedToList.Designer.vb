Namespace CustomControls
Partial Class AttachedToList
  Inherits Gallanex.Common.Classes.CustomControls.usrAttachedToList

  Private Sub InitializeComponent()
    Dim GridEX_Groups_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttachedToList))
    Dim GridEX_Companies_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_Users_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_UsersContacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_opps_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_Contacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    CType(Me.GridEX_Groups, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_Companies, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_Users, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_UsersContacts, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_opps, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'GridEX_Groups
    '
    GridEX_Groups_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Groups_DesignTimeLayout.LayoutString")
    Me.GridEX_Groups.DesignTimeLayout = GridEX_Groups_DesignTimeLayout
    Me.GridEX_Groups.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_Groups.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Groups.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Groups.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_Groups.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_Groups.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_Groups.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
    Me.GridEX_Groups.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.GridEX_Groups.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Groups.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Groups.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_Groups.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_Groups.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_Groups.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Me.GridEX_Groups.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Groups.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_Companies
    '
    GridEX_Companies_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Companies_DesignTimeLayout.LayoutString")
    Me.GridEX_Companies.DesignTimeLayout = GridEX_Companies_DesignTimeLayout
    Me.GridEX_Companies.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_Companies.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Companies.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Companies.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_Companies.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_Companies.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_Companies.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
    Me.GridEX_Companies.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.GridEX_Companies.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Companies.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Companies.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_Companies.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_Companies.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_Companies.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Me.GridEX_Companies.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Companies.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_Users
    '
    GridEX_Users_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Users_DesignTimeLayout.LayoutString")
    Me.GridEX_Users.DesignTimeLayout = GridEX_Users_DesignTimeLayout
    Me.GridEX_Users.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_Users.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Users.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Users.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_Users.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_Users.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_Users.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
    Me.GridEX_Users.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.GridEX_Users.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Users.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_Users.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_Users.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_Users.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_Users.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Me.GridEX_Users.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_Users.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_UsersContacts
    '
    GridEX_UsersContacts_DesignTimeLayout.LayoutString = resources.GetString("GridEX_UsersContacts_DesignTimeLayout.LayoutString")
    Me.GridEX_UsersContacts.DesignTimeLayout = GridEX_UsersContacts_DesignTimeLayout
    Me.GridEX_UsersContacts.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_UsersContacts.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_UsersContacts.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_UsersContacts.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_UsersContacts.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_UsersContacts.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_UsersContacts.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
    Me.GridEX_UsersContacts.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.GridEX_UsersContacts.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_UsersContacts.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_UsersContacts.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_UsersContacts.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_UsersContacts.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_UsersContacts.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Me.GridEX_UsersContacts.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    Me.GridEX_UsersContacts.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.VS2005
    '
    'GridEX_opps
    '
    GridEX_opps_DesignTimeLayout.LayoutString = resources.GetString("GridEX_opps_DesignTimeLayout.LayoutString")
    Me.GridEX_opps.DesignTimeLayout = GridEX_opps_DesignTimeLayout
    Me.GridEX_opps.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_opps.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_opps.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_opps.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_opps.FocusCellFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_opps.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_opps.GroupByBoxFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_opps.GroupByBoxInfoFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_opps.GroupByBoxInfoFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_opps.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_opps.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridEX_opps.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
    Me.GridEX_opps.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.GridEX_opps.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_opps.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridEX_opps.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.WindowsXP
    Me.GridEX_opps.SelectedFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.GridEX_opps.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
    Me.GridEX_opps.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Me.GridEX_opps.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    Me.GridEX_opps.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_Contacts
    '
    GridEX_Contacts_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Contacts_DesignTimeLayout.LayoutString")
    '
    'AttachedToList
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.Name = "AttachedToList"
    CType(Me.GridEX_Groups, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_Companies, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_Users, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_UsersContacts, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_opps, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
End Namespace
