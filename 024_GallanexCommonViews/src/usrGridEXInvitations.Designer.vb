<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridEXInvitations
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GridEX_Invitations As Janus.Windows.GridEX.GridEX
    Friend WithEvents PanelGridExInvitations As System.Windows.Forms.Panel
    Friend WithEvents PanelHewaderInvitations As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UiBtnDecline As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnTentative As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnAccept As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEX_Invitations_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridEXInvitations))
        Me.GridEX_Invitations = New Janus.Windows.GridEX.GridEX
        Me.PanelGridExInvitations = New System.Windows.Forms.Panel
        Me.PanelHewaderInvitations = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.UiBtnDecline = New Janus.Windows.EditControls.UIButton
        Me.UiBtnTentative = New Janus.Windows.EditControls.UIButton
        Me.UiBtnAccept = New Janus.Windows.EditControls.UIButton
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.GridEX_Invitations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGridExInvitations.SuspendLayout()
        Me.PanelHewaderInvitations.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_Invitations
        '
        Me.GridEX_Invitations.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_Invitations.BackColor = System.Drawing.SystemColors.Control
        Me.GridEX_Invitations.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEX_Invitations.ColumnAutoResize = True
        Me.GridEX_Invitations.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Invitations_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Invitations_DesignTimeLayout.LayoutString")
        Me.GridEX_Invitations.DesignTimeLayout = GridEX_Invitations_DesignTimeLayout
        Me.GridEX_Invitations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Invitations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Invitations.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Invitations.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Invitations.GroupByBoxFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridEX_Invitations.GroupByBoxInfoFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Invitations.GroupByBoxInfoFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridEX_Invitations.GroupByBoxVisible = False
        Me.GridEX_Invitations.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Invitations.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridEX_Invitations.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_Invitations.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX_Invitations.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Invitations.Name = "GridEX_Invitations"
        Me.GridEX_Invitations.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEX_Invitations.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEX_Invitations.RecordNavigator = True
        Me.GridEX_Invitations.RowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX_Invitations.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX_Invitations.Size = New System.Drawing.Size(704, 80)
        Me.GridEX_Invitations.TabIndex = 18
        Me.GridEX_Invitations.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'PanelGridExInvitations
        '
        Me.PanelGridExInvitations.Controls.Add(Me.GridEX_Invitations)
        Me.PanelGridExInvitations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGridExInvitations.Location = New System.Drawing.Point(0, 32)
        Me.PanelGridExInvitations.Name = "PanelGridExInvitations"
        Me.PanelGridExInvitations.Size = New System.Drawing.Size(704, 80)
        Me.PanelGridExInvitations.TabIndex = 19
        '
        'PanelHewaderInvitations
        '
        Me.PanelHewaderInvitations.BackColor = System.Drawing.SystemColors.Control
        Me.PanelHewaderInvitations.Controls.Add(Me.Label3)
        Me.PanelHewaderInvitations.Controls.Add(Me.UiBtnDecline)
        Me.PanelHewaderInvitations.Controls.Add(Me.UiBtnTentative)
        Me.PanelHewaderInvitations.Controls.Add(Me.UiBtnAccept)
        Me.PanelHewaderInvitations.Controls.Add(Me.Label2)
        Me.PanelHewaderInvitations.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHewaderInvitations.Location = New System.Drawing.Point(0, 0)
        Me.PanelHewaderInvitations.Name = "PanelHewaderInvitations"
        Me.PanelHewaderInvitations.Size = New System.Drawing.Size(704, 32)
        Me.PanelHewaderInvitations.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(358, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(368, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Please highlight an invitation and select one of the three responses"
        '
        'UiBtnDecline
        '
        Me.UiBtnDecline.ImageIndex = 92
        Me.UiBtnDecline.Location = New System.Drawing.Point(270, 6)
        Me.UiBtnDecline.Name = "UiBtnDecline"
        Me.UiBtnDecline.Size = New System.Drawing.Size(75, 20)
        Me.UiBtnDecline.TabIndex = 10
        Me.UiBtnDecline.Text = "Decline"
        '
        'UiBtnTentative
        '
        Me.UiBtnTentative.ImageIndex = 91
        Me.UiBtnTentative.Location = New System.Drawing.Point(182, 6)
        Me.UiBtnTentative.Name = "UiBtnTentative"
        Me.UiBtnTentative.Size = New System.Drawing.Size(75, 20)
        Me.UiBtnTentative.TabIndex = 9
        Me.UiBtnTentative.Text = "Tentative"
        '
        'UiBtnAccept
        '
        Me.UiBtnAccept.ImageIndex = 90
        Me.UiBtnAccept.Location = New System.Drawing.Point(94, 6)
        Me.UiBtnAccept.Name = "UiBtnAccept"
        Me.UiBtnAccept.Size = New System.Drawing.Size(75, 20)
        Me.UiBtnAccept.TabIndex = 8
        Me.UiBtnAccept.Text = "Accept"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Open Invitations"
        '
        'usrGridEXInvitations
        '
        Me.Controls.Add(Me.PanelGridExInvitations)
        Me.Controls.Add(Me.PanelHewaderInvitations)
        Me.Name = "usrGridEXInvitations"
        Me.Size = New System.Drawing.Size(704, 112)
        CType(Me.GridEX_Invitations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGridExInvitations.ResumeLayout(False)
        Me.PanelHewaderInvitations.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
