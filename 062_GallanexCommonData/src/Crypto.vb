' Encrypts and decrypts strings with Windows DPAPI in the current-user scope, so only the same
' Windows user can read them back. Protect returns Base64 text that fits in the XML settings file,
' and Unprotect reverses it; both map an empty or Nothing input to "".
Imports System.Security.Cryptography
Imports System.Text

Public NotInheritable Class Crypto

    Public Shared Function Protect(plainText As String) As String

        If String.IsNullOrEmpty(plainText) Then
            Return String.Empty
        End If

        Dim bytes() As Byte =
            Encoding.UTF8.GetBytes(plainText)

        Dim protectedBytes() As Byte =
            ProtectedData.Protect(bytes,
                                  Nothing,
                                  DataProtectionScope.CurrentUser)

        Return Convert.ToBase64String(protectedBytes)

    End Function

    Public Shared Function Unprotect(protectedText As String) As String

        If String.IsNullOrEmpty(protectedText) Then
            Return String.Empty
        End If

        Try

            Dim bytes() As Byte =
                Convert.FromBase64String(protectedText)

            Dim unprotectedBytes() As Byte =
                ProtectedData.Unprotect(bytes,
                                        Nothing,
                                        DataProtectionScope.CurrentUser)

            Return Encoding.UTF8.GetString(
                unprotectedBytes)

        Catch
            ' Bad Base64 or data protected under another user also gives "", so callers see an
            ' unreadable value the same way as a missing one.
            Return String.Empty
        End Try

    End Function

End Class
