' The second part of usrAboutCalendar's designer half (InitializeComponentPart2), which no folder
' holds: it makes the three image lists the other parts leave unmade and places, in their plainest
' form, the controls they make and place nowhere (the time scale's tiers and their group panels) at the
' foot of the Time Line tab.
Partial Class usrAboutCalendar

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImgPlusMinus = New System.Windows.Forms.ImageList(Me.components)
        Me.imgToolBar = New System.Windows.Forms.ImageList(Me.components)
        Dim flowTiers As New System.Windows.Forms.FlowLayoutPanel()
        flowTiers.Dock = System.Windows.Forms.DockStyle.Bottom
        flowTiers.Height = 160
        flowTiers.AutoScroll = True
        Me.TabTimeLine.Controls.Add(flowTiers)
        flowTiers.Controls.Add(Me.GroupPanel19)
        flowTiers.Controls.Add(Me.GroupPanel21)
        flowTiers.Controls.Add(Me.GroupPanel22)
        flowTiers.Controls.Add(Me.GroupPanel23)
        flowTiers.Controls.Add(Me.GroupPanel24)
        flowTiers.Controls.Add(Me.Label21)
        flowTiers.Controls.Add(Me.cboTopTierInterval)
        flowTiers.Controls.Add(Me.Label37)
        flowTiers.Controls.Add(Me.nudTopTierCount)
        flowTiers.Controls.Add(Me.Label14)
        flowTiers.Controls.Add(Me.cboTopTierFormat)
        flowTiers.Controls.Add(Me.Label39)
        flowTiers.Controls.Add(Me.cboMiddleTierInterval)
        flowTiers.Controls.Add(Me.Label40)
        flowTiers.Controls.Add(Me.nudMiddleTierCount)
        flowTiers.Controls.Add(Me.Label41)
        flowTiers.Controls.Add(Me.cboMiddleTierFormat)
        flowTiers.Controls.Add(Me.Label42)
        flowTiers.Controls.Add(Me.cboBottomTierInterval)
        flowTiers.Controls.Add(Me.Label43)
        flowTiers.Controls.Add(Me.nudBottomTierCount)
        flowTiers.Controls.Add(Me.Label44)
        flowTiers.Controls.Add(Me.cboBottomTierFormat)
        flowTiers.Controls.Add(Me.Label31)
        flowTiers.Controls.Add(Me.TextBox1)
        flowTiers.Controls.Add(Me.uiBtnOK)
        flowTiers.Controls.Add(Me.Button3)
        flowTiers.Controls.Add(Me.Button4)
    End Sub

End Class
