Namespace CustomControls

    ' The designer half of 007's AttachedToActivity (InitializeComponent), which no folder holds for this
    ' version (006's and 008's designer halves belong to their own versions and create the menu images only):
    ' written in its plainest working form. It creates the controls the code uses (the command manager and
    ' its two bars in the rebars, the activities grid), named as its designer files declare them; setting
    ' HostFramework hides them and shows the task list view in their place. The menu commands its designer
    ' files declare are used by no code and are not created.
    Partial Public Class AttachedToActivity

        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
            Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
            Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar()
            Me.UiCommandBar2 = New Janus.Windows.UI.CommandBars.UICommandBar()
            Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
            Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
            Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
            Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
            Me.GridExActivities = New Janus.Windows.GridEX.GridEX()
            Me.SuspendLayout()

            Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta

            Me.UiCommandBar1.Name = "UiCommandBar1"
            Me.UiCommandBar2.Name = "UiCommandBar2"
            Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1, Me.UiCommandBar2})

            Me.TopRebar1.Name = "TopRebar1"
            Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
            Me.TopRebar1.CommandManager = Me.UiCommandManager1
            Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1, Me.UiCommandBar2})
            Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
            Me.TopRebar1.Controls.Add(Me.UiCommandBar2)
            Me.BottomRebar1.Name = "BottomRebar1"
            Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.BottomRebar1.CommandManager = Me.UiCommandManager1
            Me.LeftRebar1.Name = "LeftRebar1"
            Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
            Me.LeftRebar1.CommandManager = Me.UiCommandManager1
            Me.RightRebar1.Name = "RightRebar1"
            Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
            Me.RightRebar1.CommandManager = Me.UiCommandManager1

            Me.GridExActivities.Name = "GridExActivities"
            Me.GridExActivities.Dock = System.Windows.Forms.DockStyle.Fill

            Me.Controls.Add(Me.GridExActivities)
            Me.Controls.Add(Me.LeftRebar1)
            Me.Controls.Add(Me.RightRebar1)
            Me.Controls.Add(Me.BottomRebar1)
            Me.Controls.Add(Me.TopRebar1)
            Me.Name = "AttachedToActivity"
            Me.Size = New System.Drawing.Size(1073, 307)
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
