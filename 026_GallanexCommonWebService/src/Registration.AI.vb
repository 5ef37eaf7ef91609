Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports Gallanex.AI.registration

' Gallanex AI's RegistrationAI (a Registration) and its nag form frmNagRegistrationAI read the Friend members.
<Assembly: InternalsVisibleTo("Gallanex")>

' The AI module's part of Registration, which only 027's copy holds: its record's file name, the mode check
' and the nag form (Gallanex AI's frmNagRegistrationAI).
Partial Public Class Registration

    Public Const RegistrationAIHostXML As String = "RegistrationAIHost.xml"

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
End Class

