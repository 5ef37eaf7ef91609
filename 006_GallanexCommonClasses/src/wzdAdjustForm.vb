' Lets a user view and change the window properties of the host Act application from one form. The
' constructor stores the host and calls LoadSettings, which copies the host's current values into
' checkboxes, combo boxes and numeric inputs. After that, each checkbox and combo box handler
' writes its value straight back to the host as soon as it changes. Position and size are applied
' only when their buttons are clicked. Button3 reruns LoadSettings to pull the host's values
' again.
Imports Act.Framework

Public Class wzdAdjustForm

    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As ActFramework

    Public Sub New(ByVal hostApplication As Act.UI.ActApplication)

        ' This call is required by the designer.
        InitializeComponent()

        ' The host must be stored before LoadSettings runs, since every read in it goes through
        ' HostApplication.
        Me.HostApplication = hostApplication
        LoadSettings()


    End Sub

    Private Sub LoadSettings()


        ' Any exception while loading is caught and dropped, so the controls after the failing
        ' step keep their previous values.
        Try

            ' Setting Checked here raises the CheckedChanged handlers below, which write the same
            ' value back to the host.
            chkAutoScroll.Checked = HostApplication.AutoScroll
            chkControlBox.Checked = HostApplication.ControlBox

            ' The lists are cleared first so that reloading through Button3 does not add each enum
            ' value a second time.
            cboBorderStyle.Items.Clear()
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.Fixed3D)
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.FixedDialog)
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.FixedSingle)
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.FixedToolWindow)
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.None)
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.Sizable)
            cboBorderStyle.Items.Add(System.Windows.Forms.FormBorderStyle.SizableToolWindow)
            cboBorderStyle.SelectedValue = HostApplication.FormBorderStyle

            ' Numeric inputs hold Decimal values, so the host's Integer coordinates widen to them
            ' here and are narrowed back with CType when applied.
            locationX.Value = HostApplication.Location.X
            LocationY.Value = HostApplication.Location.Y


            chkMaximiz.Checked = HostApplication.MaximizeBox
            chkMinimize.Checked = HostApplication.MinimizeBox

            SizeWidth.Value = HostApplication.Size.Width
            SizeHeight.Value = HostApplication.Size.Height

            chkTopMost.Checked = HostApplication.TopMost

            cboWindowsState.Items.Clear()
            cboWindowsState.Items.Add(System.Windows.Forms.FormWindowState.Maximized)
            cboWindowsState.Items.Add(System.Windows.Forms.FormWindowState.Minimized)
            cboWindowsState.Items.Add(System.Windows.Forms.FormWindowState.Normal)

            cboWindowsState.SelectedValue = HostApplication.WindowState


        Catch ex As Exception
            Dim msg As String = ""
        End Try

    End Sub

    Private Sub chkAutoScroll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoScroll.CheckedChanged
        HostApplication.AutoScroll = chkAutoScroll.Checked
    End Sub

    Private Sub chkControlBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkControlBox.CheckedChanged
        HostApplication.ControlBox = chkControlBox.Checked
    End Sub

    Private Sub cboBorderStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBorderStyle.SelectedIndexChanged

        HostApplication.FormBorderStyle = CType(cboBorderStyle.SelectedValue, System.Windows.Forms.FormBorderStyle)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Position is sent only on this click, so editing locationX or LocationY alone leaves the
        ' window where it is.
        HostApplication.Location = New System.Drawing.Point(CType(locationX.Value, Integer), CType(LocationY.Value, Integer))

    End Sub


    Private Sub chkMaximiz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMaximiz.CheckedChanged
        HostApplication.MaximizeBox = chkMaximiz.Checked
    End Sub

    Private Sub chkMinimize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinimize.CheckedChanged
        HostApplication.MinimizeBox = chkMinimize.Checked
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        HostApplication.Size = New System.Drawing.Point(CType(SizeWidth.Value, Integer), CType(SizeHeight.Value, Integer))
    End Sub

    Private Sub chkTopMost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged
        HostApplication.TopMost = chkTopMost.Checked
    End Sub

    Private Sub cboWindowsState_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWindowsState.SelectedIndexChanged

        HostApplication.WindowState = CType(cboWindowsState.SelectedValue, System.Windows.Forms.FormWindowState)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Rereads the host, discarding any position or size edits that have not yet been applied.
        LoadSettings()

    End Sub
End Class
