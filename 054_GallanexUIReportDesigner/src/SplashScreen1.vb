Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' The call blocks at ShowDialog, so the preference is written only after the form closes,
    ''' however it was closed.
    ''' </summary>
    Public Sub ShowDialogPreferences(ByVal PreferencesStandAlone As Gallanex.Common.Reporting.Preferences_StandAlone, ByVal ReportPath As String)

        PictureBox2.Visible = False
        uiBtnClose.Visible = True
        lnkClose.Visible = True
        pnlRegistration.Visible = True
        UiChkUseCategory.Visible = True
        Me.uiBtnOpenreportsFolder.Visible = True
        Me.PreferencesStandAlone = PreferencesStandAlone
        Me.ReportPath = ReportPath

        ' Only the exact string "TRUE" checks the box; any other returned value leaves it
        ' unchecked.
        If Me.PreferencesStandAlone.GetValue("UseCategory") = "TRUE" Then
            Me.UiChkUseCategory.Checked = True
        Else
            Me.UiChkUseCategory.Checked = False
        End If

        RefreshRegistration()

        Me.ShowDialog()

        ' Only "TRUE" or "FALSE" is written back, so the next call reads a value in the form
        ' tested above.
        If Me.UiChkUseCategory.Checked Then
            Me.PreferencesStandAlone.SetValue("UseCategory", "TRUE")
        Else
            Me.PreferencesStandAlone.SetValue("UseCategory", "FALSE")
        End If


    End Sub

    Private Sub RefreshRegistration()

        ' The OS labels have their own Try so that a failure here does not stop registration
        ' loading below.
        Try
            lblOSVerions.Text = Gallanex.Common.Utilities.OSInfo.OSVersionString
            If Gallanex.Common.Utilities.OSInfo.GetIsOSServer() Then
                Me.lblServer.Text = "Server MODE"
            Else
                Me.lblServer.Text = "Workstation MODE"
            End If
        Catch ex As Exception

        End Try

        Try
            ' Because this is typed as Object, ReadXml, Rows and Item are resolved late-bound at
            ' run time.
            Dim RegistrationData As Object = New Gallanex.Common.WebService.Registration.RegistrationDataTable
            Dim RegistrationDataPath As String = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(My.Application.Info.AssemblyName) + "RegistrationData.xml"

            If Not IO.File.Exists(RegistrationDataPath) Then
                RegistrationDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Gallanex Impact V4\\" + My.Application.Info.AssemblyName + "\RegistrationData.xml"
            End If

            If IO.File.Exists(RegistrationDataPath) Then
                RegistrationData.ReadXml(RegistrationDataPath)
                ' Only the first row is read, and an empty table throws. The error is logged
                ' below, and the text boxes keep their previous text.
                Me.txtSerialNumber.Text = RegistrationData.Rows(0).Item("SerialNumber")
                Me.txtContact.Text = RegistrationData.Rows(0).Item("Contact")
                Me.txtemail.Text = RegistrationData.Rows(0).Item("Email")
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub


    ''' <summary>
    ''' These are set only by ShowDialogPreferences, so ReportPath stays Nothing when the form is
    ''' shown any other way.
    ''' </summary>
    Dim PreferencesStandAlone As Gallanex.Common.Reporting.Preferences_StandAlone
    Dim ReportPath As String

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Set the title of the form.
        If My.Application.Info.Title <> "" Then
            Me.ApplicationTitle.Text = My.Application.Info.Title
        Else
            Me.ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Initialize all of the text displayed on the about box.
        Me.Version.Text = "Version " + My.Application.Info.Version.Major.ToString() + "  ( build " + System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductVersion + " )"

        Me.Copyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        System.Diagnostics.Process.Start("Http://www.vendor.example")

    End Sub

    Private Sub uiBtnOpenreportsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOpenreportsFolder.Click

        Try
            ' Explorer receives the stored report path as its argument, and failures to start it
            ' are ignored.
            System.Diagnostics.Process.Start("explorer.exe", Me.ReportPath)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub lnkClose_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkClose.LinkClicked
        ' Closing returns control from ShowDialog, which runs the write-back in
        ' ShowDialogPreferences.
        Me.Close()
    End Sub

    Private Sub lblOSVerions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOSVerions.Click

    End Sub
End Class
