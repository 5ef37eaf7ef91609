Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

Namespace FingerPrintSecurity

    ''' <summary>
    ''' The fingerprint of this machine that the registration service keeps beside a serial number:
    ''' a hash of the processor id, the machine name and a network card's physical address, written
    ''' as four groups of four hex digits. The serial number names the licence the print is made for;
    ''' it is not part of the hash, so that a print registered through one network card can be
    ''' found again by trying each card (ValueNICCard).
    ''' </summary>
    Public Class FingerPrint

        Public Shared Function Value(Optional ByVal SerialNumber As String = "") As String
            Return ValueNICCard(PrimaryPhysicalAddress())
        End Function

        ''' <summary>The print of this machine through the card with this physical address; empty for a card without one.</summary>
        Public Shared Function ValueNICCard(ByVal PhysicalAddress As String) As String
            If PhysicalAddress Is Nothing OrElse PhysicalAddress.Trim = String.Empty Then Return String.Empty
            Dim source As String = Computer.GetProcessorId() & "|" & Environment.MachineName.ToUpperInvariant & "|" & PhysicalAddress.Trim.ToUpperInvariant
            Dim hash() As Byte
            Using sha As SHA256 = SHA256.Create()
                hash = sha.ComputeHash(Encoding.UTF8.GetBytes(source))
            End Using
            Dim sb As New StringBuilder
            For i As Integer = 0 To 7
                If i > 0 AndAlso i Mod 2 = 0 Then sb.Append("-")
                sb.Append(hash(i).ToString("X2"))
            Next
            Return sb.ToString
        End Function

        ''' <summary>The first working card that is not the loopback, else the first card with an address.</summary>
        Private Shared Function PrimaryPhysicalAddress() As String
            Dim firstAddress As String = String.Empty
            Try
                For Each NI As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
                    Dim address As String = NI.GetPhysicalAddress.ToString
                    If address = String.Empty Then Continue For
                    If NI.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso NI.OperationalStatus = OperationalStatus.Up Then Return address
                    If firstAddress = String.Empty Then firstAddress = address
                Next
            Catch ex As NetworkInformationException
            End Try
            Return firstAddress
        End Function

    End Class

End Namespace
