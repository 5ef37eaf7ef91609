Imports System.Net
Imports System.Xml.Serialization
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Janus.Windows.GridEX
Imports Janus.Windows


Partial Public Class Registration
    Inherits System.Data.DataSet

    Friend Property PluginMode As GallanexEnumorators.PluginMode
    Friend Property ProductVersionAddon As String
    Friend Property RegisterFileAddon As String
    Friend Property ProductNameAddon As String
    Friend Property AllowNoWebRegistrationAddon As Boolean
    Friend Property URL As String

    Friend Function AccountType(ByVal email As String, ByVal password As String) As Integer
        Try
            Dim reg As New WebRegistration.WebRegistration
            If email.Trim = String.Empty Then Return False
            If URL <> String.Empty Then
                reg.Url = URL
            End If
            Return reg.AccountType(email, password)
        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                'return unknown trial type status
                Return -1
            End If
            'use: return false; or the trial will reset.
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountType")
            Return False
        End Try

    End Function

    Friend Function AccountExists(ByVal email As String) As Boolean
        Try
            Dim reg As New WebRegistration.WebRegistration
            If email.Trim = String.Empty Then Return False
            If URL <> String.Empty Then
                reg.Url = URL
            End If
            Return reg.AccountExists(email)

        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountExists")
            Return False
        End Try

    End Function

    Friend Function AccountNotForResellsv8(ByVal email As String, ByVal password As String) As DataSet
        Try
            Dim reg As New WebRegistration.WebRegistration
            If URL <> String.Empty Then
                reg.Url = URL
            End If
            Return reg.AccountNotForResellsV8(email, password)
        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                Return New DataSet
            End If
            'use: return false; or the trial will reset.
            Return New DataSet
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountInfo")
            Return New DataSet
        End Try

    End Function

    Friend Function AccountSubscriptionsv8(ByVal email As String, ByVal password As String) As DataSet
        Try
            Dim reg As New WebRegistration.WebRegistration
            If email.Trim = String.Empty Then Return New DataSet
            If URL <> String.Empty Then
                reg.Url = URL
            End If
            Return reg.AccountSubscriptionsV8(email, password)
        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                Return New DataSet
            End If
            'use: return false; or the trial will reset.
            Return New DataSet
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountInfo")
            Return New DataSet
        End Try

    End Function

    Friend Function AccountSendForgottonPassword(ByVal email As String) As Boolean
        Try
            Dim reg As New WebRegistration.WebRegistration
            If email.Trim = String.Empty Then Return False
            If URL <> String.Empty Then
                reg.Url = URL
            End If
            Return reg.AccountSendForgottonPassword(email)

        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountSendForgottonPassword")
            Return False
        End Try

    End Function


    Friend Function AccountCreate(ByVal email As String, ByVal firstname As String, ByVal lastname As String, ByVal company As String, ByVal address As String, ByVal city As String, ByVal state As String, ByVal zip As String, ByVal country As String, ByVal phone As String, ByVal password As String) As Integer

        Try
            Dim reg As New WebRegistration.WebRegistration
            If URL <> String.Empty Then
                reg.Url = URL
            End If
            Return reg.AccountCreate(email, firstname, lastname, company, address, city, state, zip, country, phone, password)
        Catch ex As WebException
            If AllowNoWebRegistrationAddon Then
                'The network is down and no server is available.
                Return -1
            End If
            'The network is down and no server is available.
            Return 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "AccountCreate ")
            Return 0    'server error
        End Try

    End Function

    Friend Function ExtendTrial(ByVal CurrentInstallCodeString As String) As Integer
        Try
            Dim oExtend As New frmExtend(Me, Security.Decrypt(CurrentInstallCodeString))
            If oExtend.ShowDialog() = DialogResult.OK Then
                If GetCheckString(oExtend.txtActivationCode.Text) = oExtend.txtExtendsionCode.Text.Trim.ToUpper Then
                    'All is well

                    'reset the registration file so the trial reminder will activate
                    'The reminder is currently activated by the presance of the marker file
                    Try
                        File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\" & Me.RegisterFileAddon)
                    Catch ex As Exception
                        MessageBox.Show("Please try again running Act as administrator." & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogError.Write(ex, "ExtendTrial")
                    End Try
                    Try
                        File.Delete(RegTrialMarkerNameAndPath)
                    Catch ex As Exception
                        MessageBox.Show("Please try again running Act as administrator." & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogError.Write(ex, "ExtendTrial")
                    End Try

                    Try
                        File.Delete(Me.RegTableNameAndPath)
                    Catch ex As Exception
                        MessageBox.Show("Please try again running Act as administrator." & vbCr & vbCr & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LogError.Write(ex, "ExtendTrial")
                    End Try

                    MessageBox.Show("The trial has been exended." & vbCr & vbCr & "Click OK and restart Act!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Process.GetCurrentProcess.Kill()
                    Return 1
                Else
                    Return -1
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "ExtendTrial")
        End Try

        Return 0
    End Function

    Public Function SaveTrialRecord() As Boolean
        Try
            Try
                Me.RegTable.WriteXml(Me.RegTableNameAndPath)
            Catch ex As Exception

                Dim lf As New LogFile(True, False, "Gallanex.UI.WebServices")
                lf.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in SaveTrialRecord. " & ex.Message)

                If File.Exists(RegTableNameAndPath) Then
                    File.Delete(RegTableNameAndPath)
                End If

                lf.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in SaveTrialRecord. " & RegTableNameAndPath)
                Me.RegTable.WriteXml(Me.RegTableNameAndPath)
                lf.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in SaveTrialRecord. " & RegTableNameAndPath)
            End Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "SaveTrialRecord")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' All steps needed to legalyl register this softwae taking place her.
    ''' </summary>
    Public Function RegisterSerialNumber(ByVal Contact As String, ByVal email As String, ByVal SerialNumber As String) As Boolean

        Try
            Dim lf As New LogFile(True, True, "Gallanex.UI.Registration")
            If URL = String.Empty Then
                lf.Write("RegisterSerialNumber = .URL = Empty")

                Dim strResult As String = String.Empty   'registration file/web server

                'check if we can actually register the software in this folder i.e test for admin rights or folder write rights. 
                Dim reg As New WebRegistration.WebRegistration
                Dim RegAccessDenied As Boolean = False
                Try
                    Try
                        Me.RegTable.WriteXml(Me.RegTableNameAndPath)
                    Catch ex As Exception
                        lf.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterSerialNumber. " & ex.Message)

                        If File.Exists(RegTableNameAndPath) Then
                            File.Delete(RegTableNameAndPath)
                        End If
                        lf.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterSerialNumber. " & RegTableNameAndPath)
                        Me.RegTable.WriteXml(Me.RegTableNameAndPath)
                        lf.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterSerialNumber. " & RegTableNameAndPath)
                    End Try
                Catch ex As Exception
                    Try
                        File.Delete(Me.RegTableNameAndPath)
                        RegAccessDenied = False
                    Catch ex2 As Exception
                        RegAccessDenied = True
                    End Try
                End Try

                Dim strHostFingerprint As String, HostName As String, HostEntry As String

                strHostFingerprint = Gallanex.Common.Utilities.FingerPrintSecurity.FingerPrint.Value(SerialNumber)
                HostName = System.Net.Dns.GetHostName()
                HostEntry = Dns.GetHostEntry(HostName).AddressList(0).ToString
                lf.Write("Register Contact = " & Contact)
                lf.Write("Register email = " & email)
                lf.Write("Register SerialNumber = " & SerialNumber)
                lf.Write("Register PluginMode = " & PluginMode.ToString)
                lf.Write("Register HostFingerprint = " & strHostFingerprint)
                lf.Write("Register HostName = " & HostName)
                lf.Write("Register HostEntry = " & HostEntry)
                lf.Write("Register HostGUID = " & Me.RegTable.Rows(0).Item("HostID").ToString)
                lf.Write("Register Move = FALSE")

                If RegAccessDenied = False Then
                    Try
                        strResult = reg.ImpactV8RegisterProduct(Contact, email, SerialNumber, PluginMode.ToString, strHostFingerprint, HostName, HostEntry, Me.RegTable.Rows(0).Item("HostID").ToString, "FALSE")
                    Catch ex As Exception
                        If Not ex.InnerException Is Nothing Then
                            MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Registration Error 101ex", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            LogError.Write(ex, "Register Contact=" & Contact & vbCrLf & "email=" & email & vbCrLf & "SerialNumber=" & SerialNumber)
                            LogError.Write(ex.InnerException, "Register Contact=" & Contact & vbCrLf & "email=" & email & vbCrLf & "SerialNumber=" & SerialNumber)
                        Else
                            MessageBox.Show(ex.Message, "Registration Error 101", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            LogError.Write(ex, "Register Contact=" & Contact & vbCrLf & "email=" & email & vbCrLf & "SerialNumber=" & SerialNumber)
                        End If
                        strResult = "Error"
                    End Try
                Else
                    MessageBox.Show(Me.ProductNameAddon & " error: Drive or directory access denied." & vbCr & "Could not create the files to complete the installation. To resolve:" & vbCr & vbCr & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & vbCr & vbCr & "Roaming Profile path= " & Me.RegTableNameAndPath, Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If

                If strResult = "ERROR: 8-110" Then
                    If MessageBox.Show(SerialNumber & " is in use." & vbCr & vbCr & "Reissue your serial number by email?", "impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Process.Start("https://www.registration.example/ReissueSerailNumber.aspx?e=" & Uri.EscapeDataString(If(email, String.Empty)) & "&s=" & Uri.EscapeDataString(If(SerialNumber, String.Empty)))
                    Else
                        Return False
                    End If
                End If
                If Len(strResult) <> 8 Then
                    'mayby a network issue, if so allow a manual over-ride
                    Dim frm As New frmRegisterError(Me.ProductNameAddon & " " & Me.ProductVersionAddon)
                    Dim svv8_InstallCode As String = String.Empty
                    Try
                        frm.Label1.Text = strResult
                        While svv8_InstallCode.Length <> 8
                            svv8_InstallCode = (Date.Now.ToString.GetHashCode.ToString("x").ToUpper)
                        End While
                        frm.lblInstallCode.Text = "Installation Code = " & svv8_InstallCode
                    Catch ex As Exception
                        'eat it
                    End Try
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        strResult = frm.txtActivationCode.Text.Trim
                        Dim sInstallCode As String = frm.txtInstallCode.Text.Trim
                        If GetCheckString(svv8_InstallCode) <> sInstallCode Then
                            MessageBox.Show("Install code NOT correct." & vbCrLf & vbCrLf & sInstallCode, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        Else
                            If Len(strResult) <> 8 Then
                                MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & strResult, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                End If
                'ok its either a manual over-ride som such or the web server has returned a valid activation code
                If strResult = GetCheckString(SerialNumber) Then
                    Me.RegTable.Rows(0)("Contact") = Contact
                    Me.RegTable.Rows(0)("Email") = email
                    Me.RegTable.Rows(0)("SerialNumber") = SerialNumber
                    Me.RegTable.Rows(0)("ProductID") = Security.Encrypt(strResult, Me.SaltValue)
                    Me.RegTable.Rows(0)("HostFingerprint") = strHostFingerprint
                    Me.RegTable.Rows(0)("HostName") = HostName
                    Me.RegTable.Rows(0)("HostEntry") = HostEntry
                    Try
                        Me.RegTable.WriteXml(Me.RegTableNameAndPath)
                    Catch ex As Exception
                        lf.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterSerialNumber. " & ex.Message)

                        If File.Exists(RegTableNameAndPath) Then
                            File.Delete(RegTableNameAndPath)
                        End If
                        lf.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterSerialNumber. " & RegTableNameAndPath)
                        Me.RegTable.WriteXml(Me.RegTableNameAndPath)
                        lf.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterSerialNumber. " & RegTableNameAndPath)
                    End Try

                    MessageBox.Show("Congratulations! Your software is now registered.", Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                Else
                    MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & strResult, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If


            Dim svv8 As New WebRegistration.WebRegistration
            svv8.Url = Me.URL

            Dim stringResult As String = String.Empty

            Try
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Try
                    stringResult = ex.Message
                Catch
                    'eat it
                End Try
            End Try

            If Len(stringResult) <> 8 Then
                'mayby a network issue, if so allow a manual over-ride
                Dim frm As New frmRegisterError(Me.ProductNameAddon)

                Dim InstallCodeString As String = String.Empty
                Try
                    frm.Label1.Text = stringResult
                    While InstallCodeString.Length <> 8
                        InstallCodeString = (Date.Now.ToString.GetHashCode.ToString("x").ToUpper)
                    End While
                    frm.lblInstallCode.Text = "Installation Code = " & InstallCodeString
                Catch ex As Exception
                    'eat it
                End Try
                frm.ShowDialog()

                stringResult = frm.txtActivationCode.Text.Trim
                Dim sInstallCode As String = frm.txtInstallCode.Text.Trim
                If GetCheckString(InstallCodeString) <> sInstallCode Then
                    MessageBox.Show("Install code NOT correct." & vbCrLf & vbCrLf & sInstallCode, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                Else
                    If Len(stringResult) <> 8 Then
                        MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & stringResult, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
            End If
            'ok its either a manual over-ride som such or the web server has returned a valid activation code

            If stringResult = GetCheckString(SerialNumber) Then
                Me.RegTable.Rows(0)("Contact") = Contact
                Me.RegTable.Rows(0)("Email") = email

                Me.RegTable.Rows(0)("ProductCode") = Security.Encrypt(SerialNumber & stringResult, Me.SaltValue)
                Me.RegTable.Rows(0)("ActivationCode") = Security.Encrypt(stringResult & SerialNumber, Me.SaltValue)
                Me.RegTable.Rows(0)("DateLastUsed") = Security.Encrypt(SerialNumber, Me.SaltValue)
                Me.RegTable.Rows(0)("DateFirstUsed") = Security.Encrypt(stringResult, Me.SaltValue)
                MessageBox.Show("Congratulations! Your software is now registered.", Me.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Else
                MessageBox.Show("Product code NOT correct." & vbCrLf & vbCrLf & stringResult, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogError.Write(ex, "Register Contact=" & Contact & vbCrLf & "email=" & email & vbCrLf & "SerialNumber=" & SerialNumber)
        End Try

        Return False
    End Function
End Class
