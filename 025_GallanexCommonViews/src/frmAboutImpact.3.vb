' Fills the About form with the assembly's version and registration details, and handles the
' form's closing. RefreshRegistration writes the version label, looks for RegistrationDataHost.xml
' in the registration data path or else under the common application data folder, and copies the
' file's first row into the serial, contact and email labels. It then sets the product key link by
' the current ProductMode. On closing, preferences are saved unless the dialog was cancelled, and
' the settings are always backed up afterwards.
#Region "Imports"

Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.CustomControls
Imports System.Environment
Imports Act.Framework

#End Region


Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Registration Properties"

#End Region

#Region "Registration Methods"

    ''' <summary>
    ''' Loads the registration data file and shows its details on the form
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	6/9/2005	Created
    ''' </history>
    Private Sub RefreshRegistration()

        Try

            Me.lblImpactVersion.Text = "Version " + AssemblyInfoEx.FileVersion.ToString

            ' A beta build shows "Beta x" in red, and any other build shows "Version x" in black.
            If AssemblyInfoEx.BetaRelease = True Then

                Me.lblImpactVersion.ForeColor = Color.Red
                Me.lblImpactVersion.Text = "Beta " + AssemblyInfoEx.FileVersion.ToString
                lblImpactVersion.Visible = True
            Else

                Me.lblImpactVersion.ForeColor = Color.Black
                Me.lblImpactVersion.Text = "Version " + AssemblyInfoEx.FileVersion.ToString
                lblImpactVersion.Visible = True

            End If

            Dim objRegistrationDatarow As Registration.RegistrationDataTable = New Registration.RegistrationDataTable
            Dim RegistrationPath As String = Registration.GetRegistrationDataPath(CStr(AssemblyInfoEx.asmName))
            ' The file name is joined straight onto the path, so GetRegistrationDataPath must
            ' return a path that ends in a separator.
            RegistrationPath = RegistrationPath & "RegistrationDataHost.xml"

            If Not System.IO.File.Exists(RegistrationPath) Then
                RegistrationPath = CStr(GetFolderPath(SpecialFolder.CommonApplicationData) + "\" + "\Gallanex Impact V5\" + AssemblyInfoEx.Description + "\RegistrationDataHost.xml")
            End If

            ' If neither location has the file, the serial, contact and email labels and the link
            ' keep their earlier text.
            If System.IO.File.Exists(RegistrationPath) Then

                objRegistrationDatarow.ReadXml(RegistrationPath)
                ' Only the first row is read, so a file with no rows throws here, and the Catch
                ' below logs it.
                lblSerialNumber.Text = CStr(objRegistrationDatarow.Rows(0).Item("SerialNumber"))
                ' An empty serial number is replaced by the product mode name in upper case, such
                ' as "REGISTERED".
                If lblSerialNumber.Text = String.Empty Then lblSerialNumber.Text = Me.ProductMode.ToString.ToUpper
                lblContact.Text = CStr(objRegistrationDatarow.Rows(0).Item("Contact"))
                lblemail.Text = CStr(objRegistrationDatarow.Rows(0).Item("Email"))

                If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Registered Then

                    lnkRegistration.Text = "Remove Product Key"

                Else
                    lnkRegistration.Text = "Add Product Key"
                End If

            End If

        Catch ex As Exception
            ' On failure the labels set before the error keep their new values and the form stays
            ' open.
            Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub

#End Region

#Region "Form Delegates"

        ''' <summary>
        ''' Save the settings on closing
        ''' </summary>
        ''' <remarks></remarks>
        ''' <history>
        '''     11/8/2005	Created
        ''' </history>
        Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

            ' Only a Cancel result skips saving, so results such as OK or None still save
            ' preferences.
            If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then

                SavePreferences()

            End If

            Try

                ' The backup runs after any save, in its own Try, so a backup error is logged and
                ' does not leave the close handler.
                Backup.BackupImpactSettings(HostFramework)

            Catch ex As Exception

                LogError.Write(ex, "SavePreferences:BackupImpactSettings")

            End Try


        End Sub

#End Region

End Class
