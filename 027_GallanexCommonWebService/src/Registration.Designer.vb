Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Partial Public Class Registration
    Inherits DataSet

#Region " Class Member Declarations "
    Friend RegTable As RegistrationDataTable
#End Region

#Region " Web Registration Methods "

    Public Function getResellersTop(ByVal psw As String) As DataSet
        Try
            Dim objWebRegistration As New WebRegistration.WebRegistration
            getResellersTop = objWebRegistration.getResellersTop(psw)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function OpenTrialModeNag(ByVal ACTAPP As Object) As Boolean
        Try
            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                RegTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If

            If GraceDateAddon >= Now.Date Then
                Return DisplayNagScreen(False, ACTAPP, True)
            Else
                Return DisplayNagScreen(True, ACTAPP, True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenTrialModeNag")
            Return True
        End Try
    End Function

    Public Function ShowSplashRegistrationMode(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try
            Dim inst As String
            Try
                inst = RegTable.Rows(0).Item("SerialNumber")
                If inst <> String.Empty Then
                    If (CheckIsValidSerialNumber(inst)) Then
                        If (CheckFingerPrint(inst)) Then
                            If GetCheckString(inst) = Gallanex.Common.Utilities.Security.Decrypt(RegTable.Rows(0).Item("ProductID"), SaltValue) Then
                                Return 1
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                'problems checking key
            End Try

            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                RegTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If

            If GraceDateAddon >= Now.Date Then
                Return DisplayFREENagScreen(False, ACTAPP, ShowActivatePanel)
            Else
                Return DisplayFREENagScreen(True, ACTAPP, ShowActivatePanel)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            Return True
        End Try
    End Function

    Public Function GetRegistrationMode(ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try

            Dim inst As String
            Try
                inst = RegTable.Rows(0).Item("SerialNumber")

                If inst <> String.Empty Then

                    Try

                        If (CheckIsValidSerialNumber(inst)) Then
                            If (CheckFingerPrint(inst)) Then
                                If GetCheckString(inst) = Gallanex.Common.Utilities.Security.Decrypt(RegTable.Rows(0).Item("ProductID"), SaltValue) Then
                                    Return 1
                                End If
                            End If
                        Else

                            Dim sMsg As String

                            sMsg = "Impact subscription is not valid."

                            MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Return -1

                        End If
                    Catch nex As Exception
                        Dim sMsg As String

                        sMsg = "Unable to check Impact subscription status at this time. Reason: " & nex.Message

                        MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return 1
                    End Try
                End If
            Catch nex As System.Net.NetworkInformation.PingException
                Dim sMsg As String

                sMsg = "Unable to check Impact subscription status at this time. Reason: " & nex.Message

                MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return 1
            Catch ex As Exception

                Dim sMsg As String

                sMsg = "Unable to check Impact subscription status at this time. Reason: " & ex.Message

                MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return 1

            End Try

            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                RegTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If

            If GraceDateAddon >= Now.Date Then
                Return DisplayNagScreen(False, ACTAPP, ShowActivatePanel)
            Else
                Return DisplayNagScreen(True, ACTAPP, ShowActivatePanel)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            Return -1
        End Try
    End Function

    Public Function GetRegistrationModeAI(ByVal ACTAPP As Object, ByVal ShowDailyLimitExceed As Boolean, ByVal PluginMode As [Gallanex].Common.Utilities.GallanexEnumorators.PluginMode) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try

            Dim inst As String
            Try
                inst = RegTable.Rows(0).Item("SerialNumber")

                If inst <> String.Empty Then

                    Try

                        If (CheckIsValidSerialNumber(inst)) Then
                            If (CheckFingerPrint(inst)) Then
                                If GetCheckString(inst) = Gallanex.Common.Utilities.Security.Decrypt(RegTable.Rows(0).Item("ProductID"), SaltValue) Then
                                    Return 1
                                End If
                            End If
                        Else

                            Dim sMsg As String

                            sMsg = "Impact subscription is not valid."

                            MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Return -1

                        End If
                    Catch nex As Exception
                        Dim sMsg As String

                        sMsg = "Unable to check Impact subscription status at this time. Reason: " & nex.Message

                        MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return 1
                    End Try
                End If
            Catch nex As System.Net.NetworkInformation.PingException
                Dim sMsg As String

                sMsg = "Unable to check Impact subscription status at this time. Reason: " & nex.Message

                MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return 1
            Catch ex As Exception

                Dim sMsg As String

                sMsg = "Unable to check Impact subscription status at this time. Reason: " & ex.Message

                MessageBox.Show(sMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return 1

            End Try

            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                RegTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If

            If GraceDateAddon >= Now.Date Then
                Return DisplayNagScreenAI(False, ACTAPP, ShowDailyLimitExceed, PluginMode)
            Else
                Return DisplayNagScreenAI(True, ACTAPP, ShowDailyLimitExceed, PluginMode)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationMode")
            Return -1
        End Try
    End Function

    Public Function GetRegistrationModeNoSplashScreen(ByVal ACTAPP As Object) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try

            Dim inst As String = RegTable.Rows(0).Item("SerialNumber")

            Try
                If (CheckFingerPrint(inst)) Then
                    If GetCheckString(RegTable.Rows(0).Item("SerialNumber")) = Gallanex.Common.Utilities.Security.Decrypt(RegTable.Rows(0).Item("ProductID"), SaltValue) Then
                        Return 1
                    End If
                End If

            Catch ex As Exception
                'problems checking key
            End Try

            If (GraceDateAddon - Now.Date).Days > GraceDaysAddon Then
                RegTable.Rows(0)("ProductCodeID") = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.ToShortDateString)
            End If

            If GraceDateAddon >= Now.Date Then
                Return False
            Else
                Return -1
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetRegistrationModeNoSplashScreen")
            Return -1
        End Try
    End Function

    Public Function isTrialRegistered() As Boolean
        Try
            If RegTable.Rows(0).Item("IsTrialRegistered") Is System.DBNull.Value Then
                Return False
            Else
                If RegTable.Rows(0).Item("IsTrialRegistered") = "TRUE" Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

    Friend Function DisplayNagScreenAI(ByVal eProductMode As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode, ByVal ACTAPP As Object, ByVal ShowDailyLimitExceed As Boolean, ByVal PluginMode As [Gallanex].Common.Utilities.GallanexEnumorators.PluginMode) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try
            Dim frmNagScreen As New frmNagRegistrationAI(ACTAPP, ShowDailyLimitExceed, Me, PluginMode)
            frmNagRegistrationAI.ProductMode = eProductMode

            frmNagScreen.ShowDialog(CType(ACTAPP, Form))

            Return frmNagRegistrationAI.ProductMode
        Catch ex As Exception
            LogError.Write(ex, "DisplayNagScreen ")
            Dim lngDayCount As Integer = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            If lngDayCount > GraceDaysAddon Then
                lngDayCount = GraceDaysAddon
            Else
                If lngDayCount < 0 Then
                    lngDayCount = 0
                End If
            End If
            MessageBox.Show(lngDayCount.ToString & " day(s) remaining to register " & ProductNameAddon, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return eProductMode

    End Function
    Friend Function DisplayNagScreen(ByVal eProductMode As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode, ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try
            Dim frmNagScreen As New frmNagRegistration(ACTAPP, ShowActivatePanel, Me)
            frmNagRegistrationAI.ProductMode = eProductMode

            frmNagScreen.ShowDialog(CType(ACTAPP, Form))

            Return frmNagRegistrationAI.ProductMode
        Catch ex As Exception
            LogError.Write(ex, "DisplayNagScreen ")
            Dim lngDayCount As Integer = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            If lngDayCount > GraceDaysAddon Then
                lngDayCount = GraceDaysAddon
            Else
                If lngDayCount < 0 Then
                    lngDayCount = 0
                End If
            End If
            MessageBox.Show(lngDayCount.ToString & " day(s) remaining to register " & ProductNameAddon, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return eProductMode

    End Function
    Friend Function DisplayFREENagScreen(ByVal eProductMode As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode, ByVal ACTAPP As Object, ByVal ShowActivatePanel As Boolean) As [Gallanex].Common.Utilities.GallanexEnumorators.ProductMode
        Try
            Dim frmNagScreen As New frmFREENagRegistration(ACTAPP, ShowActivatePanel, Me)
            frmFREENagRegistration.ProductMode = eProductMode

            frmNagScreen.ShowDialog(CType(ACTAPP, Form))

            Return frmFREENagRegistration.ProductMode
        Catch ex As Exception
            LogError.Write(ex, "DisplayNagScreen ")
            Dim lngDayCount As Integer = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            If lngDayCount > GraceDaysAddon Then
                lngDayCount = GraceDaysAddon
            Else
                If lngDayCount < 0 Then
                    lngDayCount = 0
                End If
            End If
            MessageBox.Show(lngDayCount.ToString & " day(s) remaining to register " & ProductNameAddon, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return eProductMode
    End Function
#End Region

#Region " Web Registration Methods "
    Friend Function RegisterTrial(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String) As Boolean

        Try
            If URL = String.Empty Then
                Dim Web As New WebRegistration.WebRegistration
                Dim IdentCode As String
                IdentCode = Web.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, "")
                RegTable.Rows(0)("Contact") = Contact
                RegTable.Rows(0)("Email") = Email
                RegTable.Rows(0)("Company") = Company
                RegTable.Rows(0)("Phone") = Phone
                RegTable.Rows(0)("Address") = Address
                RegTable.Rows(0)("City") = City
                RegTable.Rows(0)("State") = State
                RegTable.Rows(0)("PostalCode") = PostalCode
                RegTable.Rows(0)("Country") = Country
                RegTable.Rows(0)("IsTrialRegistered") = "TRUE"
                Try
                    RegTable.WriteXml(RegTableNameAndPath)
                Catch pEx As Exception
                    Dim LF As New Gallanex.Common.Utilities.LogFile(True, False, "Gallanex.UI.WebServices")
                    LF.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterTrial. " & pEx.Message)
                    If System.IO.File.Exists(RegTableNameAndPath) Then
                        System.IO.File.Delete(RegTableNameAndPath)
                    End If
                    LF.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterTrial. " & RegTableNameAndPath)
                    RegTable.WriteXml(RegTableNameAndPath)
                    LF.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterTrial. " & RegTableNameAndPath)
                End Try
                Return True
            Else
                Dim Web As New WebRegistration.WebRegistration
                Web.Url = URL
                Dim IdentCode As String
                IdentCode = Web.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, "")
                RegTable.Rows(0)("Contact") = Contact
                RegTable.Rows(0)("Email") = Email
                RegTable.Rows(0)("Company") = Company
                RegTable.Rows(0)("Phone") = Phone
                RegTable.Rows(0)("Address") = Address
                RegTable.Rows(0)("City") = City
                RegTable.Rows(0)("State") = State
                RegTable.Rows(0)("PostalCode") = PostalCode
                RegTable.Rows(0)("Country") = Country
                Try
                    RegTable.WriteXml(RegTableNameAndPath)
                Catch pEx As Exception
                    Dim LF As New Gallanex.Common.Utilities.LogFile(True, False, "Gallanex.UI.WebServices")
                    LF.Write("RegTable.WriteXml(Me.RegTableNameAndPath) failed in RegisterTrial. " & pEx.Message)
                    If System.IO.File.Exists(RegTableNameAndPath) Then
                        System.IO.File.Delete(RegTableNameAndPath)
                    End If
                    LF.Write("IO.File.Delete(Me.RegTableNameAndPath) SUCCSESSFUL in RegisterTrial. " & RegTableNameAndPath)
                    RegTable.WriteXml(RegTableNameAndPath)
                    LF.Write("RegTable.WriteXml(Me.RegTableNameAndPath)) SUCCSESSFUL in RegisterTrial. " & RegTableNameAndPath)
                End Try
                Return True
            End If

        Catch wex As System.Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            MessageBox.Show(ProductNameAddon & " error: Drive or directory access denied." & ChrW(13) & "Could not create the files to complete the installation. To resolve:" & ChrW(13) & ChrW(13) & "Please log on as the 'Administrator' on this workstation and relaunch ACT!. If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" & ChrW(13) & ChrW(13) & "Roaming Profile path= " & RegTableNameAndPath, ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            LogError.Write(ex, "isTrialRegistered ")
            Return False

        End Try


    End Function

#End Region

End Class
