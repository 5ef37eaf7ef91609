' About and activation dialog for the Dymo plugin. The constructor stores the registration data,
' assembly info and product mode, builds three marker-file paths under My Documents, then calls
' RefreshRegistration to fill the labels and buttons. Register and UnRegister open the key
' activation dialog. On OK they change ProductMode and call RefreshRegistration again. Closing the
' form rewrites the marker files to match the diagnostics checkbox.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports System.IO


Public Class frmAbout


    ''' <summary>
    ''' Supplies RegDataTable; only row 0 is ever read, so an empty table makes every lookup throw.
    ''' </summary>
    Private Registration As Registration
    ''' <summary>
    ''' Decides which of Activate or DeActivate is enabled; it is only changed locally after a
    ''' dialog returns OK.
    ''' </summary>
    Private ProductMode As GallanexEnumorators.ProductMode
    Private AssemblyInfoEx As New AssemblyInfoEx
    ''' <summary>
    ''' These three paths are set in the constructor and are deleted or recreated when the form
    ''' closes.
    ''' </summary>
    Friend Property sLogErrorFileNameAndPath As String = String.Empty
    Friend Property sDisplayErrorFileNameAndPath As String = String.Empty
    Friend Property sSafeModeFileNameAndPath As String = String.Empty


    Public Sub New(Registration As Registration, AssemblyInfo As AssemblyInfoEx, ProductMode As GallanexEnumorators.ProductMode)

        ' This call is required by the designer.
        InitializeComponent()

        Me.Registration = Registration
        Me.AssemblyInfoEx = AssemblyInfo
        Me.ProductMode = ProductMode
        lblProductName.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Dymo)

        ' Failures here are swallowed, so the dialog still opens with the checkbox left unchecked.
        Try
            sLogErrorFileNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\\LogErrors.txt"
            sDisplayErrorFileNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\\DisplayErrors.txt"
            sSafeModeFileNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\\SafeMode.txt"
            ' The checkbox reflects whether the display-error file already exists, so reopening
            ' the form shows the last saved choice.
            If File.Exists(sDisplayErrorFileNameAndPath) = True Then chkDiag.Checked = True

        Catch ex As Exception
        End Try

        ' Add any initialization after the InitializeComponent() call.
        RefreshRegistration()
    End Sub

    ''' <summary>
    ''' Repaints labels and buttons from the current fields only; it can be called again safely
    ''' after each dialog.
    ''' </summary>
    Private Sub RefreshRegistration()
        Try


            lblImpactVersion.Text = "Version " & AssemblyInfoEx.FileVersion
            If AssemblyInfoEx.BetaRelease Then lblImpactVersion.Text = lblImpactVersion.Text & "   - BETA "

            ' If a file exists at this fixed path, the version label is hidden.
            If File.Exists("c:\GallanexSnagit.txt") = True Then lblImpactVersion.Visible = False

            ' When a column holds DBNull, the label keeps its designer text.
            If Registration.RegDataTable.Rows(0)("SerialNumber") Is DBNull.Value = False Then lblSerialNumber.Text = CStr(Registration.RegDataTable.Rows(0)("SerialNumber"))
            If Registration.RegDataTable.Rows(0)("Contact") Is DBNull.Value = False Then lblContact.Text = CStr(Registration.RegDataTable.Rows(0)("Contact"))
            If Registration.RegDataTable.Rows(0)("Email") Is DBNull.Value = False Then lblemail.Text = CStr(Registration.RegDataTable.Rows(0)("Email"))

            ' A registered product can only be deactivated; any other mode can only be activated.
            If ProductMode = GallanexEnumorators.ProductMode.Registered Then
                lnkRegistration.Visible = False
                btnActivate.ImageIndex = -1
                btnActivate.Enabled = False
                btnDeActivate.Enabled = True
                btnDeActivate.ImageIndex = ImageIndex.lock
            Else
                lnkRegistration.Visible = True
                btnActivate.ImageIndex = ImageIndex.unlock
                btnActivate.Enabled = True
                btnDeActivate.ImageIndex = -1
                btnDeActivate.Enabled = False
                ' Clearing the serial here makes the Select below show the mode text instead.
                lblSerialNumber.Text = String.Empty


            End If

            ' For example, TrialModeExpired clears the serial above and then shows "Trial
            ' Expired". Registered with a null SerialNumber shows "Registered".
            If lblSerialNumber.Text = String.Empty Then
                Select Case ProductMode
                    Case GallanexEnumorators.ProductMode.TrialMode
                        lblSerialNumber.Text = "TRIAL MODE"
                    Case GallanexEnumorators.ProductMode.TrialModeExpired
                        lblSerialNumber.Text = "Trial Expired"
                    Case GallanexEnumorators.ProductMode.Registered
                        lblSerialNumber.Text = "Registered"
                    Case GallanexEnumorators.ProductMode.Unregistered
                        lblSerialNumber.Text = "Unregistered"
                    Case Else
                        lblSerialNumber.Text = " < Unknown >"
                End Select

            End If

        Catch ex As Exception
            ' A missing row 0 lands here; labels set before the failure keep their new values.
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub


    ''' <summary>
    ''' Opens the purchase page in the browser, then the activation dialog.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkRegistration.LinkClicked

        Process.Start("https://www.vendor.example/item.aspx?sku=DCIMP8DYMOY&Action=Add")
        Register()


    End Sub
    Private Sub Register()
        Try


            ' True selects activation; OK is taken as success and the mode is set without reading
            ' Registration again.
            Dim frm As New Gallanex.Common.WebService.frmKeyActivate(CStr(Registration.RegDataTable.Rows(0)("Email")), CStr(Registration.RegDataTable.Rows(0)("Contact")), Registration, True, "")
            If frm.ShowDialog = DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                ProductMode = GallanexEnumorators.ProductMode.Registered


                RefreshRegistration()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "Register")
        End Try
    End Sub
    Private Sub UnRegister()
        Try

            Dim frm As New Gallanex.Common.WebService.frmKeyActivate(CStr(Registration.RegDataTable.Rows(0)("Contact")), CStr(Registration.RegDataTable.Rows(0)("Email")), Registration, False, "")
            If frm.ShowDialog = DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                ' After deactivation the serial label is cleared, so it shows "TRIAL MODE".
                ProductMode = GallanexEnumorators.ProductMode.TrialMode
                RefreshRegistration()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "UnRegister")
        End Try
    End Sub

    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        Register()
    End Sub

    Private Sub btnDeActivate_Click(sender As Object, e As EventArgs) Handles btnDeActivate.Click
        UnRegister()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://www.vendor.example/dymo.aspx")
    End Sub

    ''' <summary>
    ''' Deletes all three marker files, then recreates only the display-error file, holding a single
    ''' header line, when diagnostics is checked.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Try
            File.Delete(sLogErrorFileNameAndPath)
            File.Delete(sDisplayErrorFileNameAndPath)
            File.Delete(sSafeModeFileNameAndPath)

            If chkDiag.Checked = True Then
                ' StreamWriter creates the file, or overwrites it if present.
                Dim textfile As New StreamWriter(sDisplayErrorFileNameAndPath)
                textfile.WriteLine("Gallanex Computing Error Log File")
                textfile.Close()
            End If
        Catch ex As Exception
            ' Errors are shown to the user rather than logged.
            MessageBox.Show(ex.Message, "ERROR btnClose_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The form closes even when the file handling failed.
        Me.Close()
    End Sub
End Class
