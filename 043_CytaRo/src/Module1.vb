Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module Module1

    Public Sub Main

        ' initialize my plaintext, passphrase, initvector, and saltvalue
        Dim plainText As String = "Hello, World!" ' original plaintext
        Dim passPhrase As String = "<passphrase>"        ' can be any string
        Dim saltValue As String = "<salt value>"        ' can be any string
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2                ' can be any number
        Dim initVector As String = "PLACEHOLDER_IV16" ' must be 16 bytes
        Dim keySize As Integer = 256                ' can be 192 or 128
        Dim cipherText As String

        Console.WriteLine(String.Format("Plaintext : {0}", plainText))

        cipherText = Pw.Encrypt(plainText, _
                                passPhrase, _
                                saltValue, _
                                hashAlgorithm, _
                                passwordIterations, _
                                initVector, _
                                keySize)

        Console.WriteLine(String.Format("Encrypted : {0}", cipherText))

        plainText = Pw.Decrypt(cipherText, _
                                passPhrase, _
                                saltValue, _
                                hashAlgorithm, _
                                passwordIterations, _
                                initVector, _
                                keySize)


        Console.WriteLine(String.Format("Decrypted : {0}", plainText))


    End Sub

    Public Class Pw
        ''' <summary>
        ''' Decrypt a string using the built-in key
        ''' </summary>
        ''' <param name="cipherText">The text to decrypt.</param>
        ''' <returns>A decrypted string.</returns>
        Public Shared Function Decrypt(cipherText As String) As String
            If cipherText = String.Empty Then Return String.Empty
            ' initialize my passphrase, initvector, and saltvalue
            Dim passPhrase As String = "<passphrase>"        ' can be any string
            Dim saltValue As String = "<salt value>"        ' can be any string
            Dim hashAlgorithm As String = "SHA1"
            Dim passwordIterations As Integer = 2                ' can be any number
            Dim initVector As String = "PLACEHOLDER_IV16" ' must be 16 bytes
            Dim keySize As Integer = 256                ' can be 192 or 128
            Return Decrypt(cipherText, _
                                passPhrase, _
                                saltValue, _
                                hashAlgorithm, _
                                passwordIterations, _
                                initVector, _
                                keySize)

        End Function

        ''' <summary>
        ''' Encrypt a string using the built-in key
        ''' </summary>
        ''' <param name="plainText">The text to encrypt.</param>
        ''' <returns>An encrypted string.</returns>
        Public Shared Function Encrypt(plainText As String) As String
            If plainText = String.Empty Then Return String.Empty
            ' initialize my passphrase, initvector, and saltvalue
            Dim passPhrase As String = "<passphrase>"        ' can be any string
            Dim saltValue As String = "<salt value>"        ' can be any string
            Dim hashAlgorithm As String = "SHA1"
            Dim passwordIterations As Integer = 2                ' can be any number
            Dim initVector As String = "PLACEHOLDER_IV16" ' must be 16 bytes
            Dim keySize As Integer = 256                ' can be 192 or 128
            Return Encrypt(plainText, _
                                passPhrase, _
                                saltValue, _
                                hashAlgorithm, _
                                passwordIterations, _
                                initVector, _
                                keySize)

        End Function

        ''' <summary>
        ''' Encrypt a string using the supplied key
        ''' </summary>
        ''' <param name="plainText">The text to encrypt.</param>
        ''' <param name="passPhrase">the secret passphrase to use</param>
        ''' <param name="saltValue">the salt for the encryption</param>
        ''' <param name="hashAlgorithm">the hashing algorithm to use</param>
        ''' <param name="passwordIterations">number of iterations to perform on the passphrase</param>
        ''' <param name="initVector">the initvector to use</param>
        ''' <param name="keySize">the key size.. 256, 192, 128</param>
        ''' <returns>An encrypted string.</returns>
        Public Shared Function Encrypt(plainText As String, _
                        passPhrase As String, _
                        saltValue As String, _
                        hashAlgorithm As String, _
                        passwordIterations As Integer, _
                        initVector As String, _
                        keySize As Integer) As String

            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            Dim plainTextBytes As Byte()
            plainTextBytes = Encoding.UTF8.GetBytes(plainText)

            Dim password As Rfc2898DeriveBytes
            password = New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(CInt(keySize / 8.0R))

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()

            symmetricKey.Mode = CipherMode.CBC

            Dim encryptor As ICryptoTransform
            encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream()

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, _
                                             encryptor, _
                                             CryptoStreamMode.Write)

            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

            cryptoStream.FlushFinalBlock()

            Dim cipherTextBytes As Byte()
            cipherTextBytes = memoryStream.ToArray()

            memoryStream.Close()
            cryptoStream.Close()

            Dim cipherText As String
            cipherText = Convert.ToBase64String(cipherTextBytes)

            Return cipherText
        End Function

        ''' <summary>
        ''' Decrypt a string using the supplied key
        ''' </summary>
        ''' <param name="cipherText">The text to decrypt.</param>
        ''' <param name="passPhrase">the secret passphrase to use</param>
        ''' <param name="saltValue">the salt for the encryption</param>
        ''' <param name="hashAlgorithm">the hashing algorithm to use</param>
        ''' <param name="passwordIterations">number of iterations to perform on the passphrase</param>
        ''' <param name="initVector">the initvector to use</param>
        ''' <param name="keySize">the key size.. 256, 192, 128</param>
        ''' <returns>A decrypted string.</returns>
        Public Shared Function Decrypt(cipherText As String, passPhrase As String, _
                        saltValue As String, _
                        hashAlgorithm As String, _
                        passwordIterations As Integer, _
                        initVector As String, _
                        keySize As Integer) As String

            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As Rfc2898DeriveBytes
            password = New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(CInt(keySize / 8.0R))

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()

            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, _
                                               decryptor, _
                                               CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            Dim decryptedByteCount As Integer
            plainTextBytes = New Byte(cipherTextBytes.Length) {}
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            Return plainText
        End Function

    End Class
End Module
