' Encrypts and decrypts strings with Rijndael in CBC mode under a password-derived key, returning
' ciphertext as Base64. Rfc2898DeriveBytes stretches the passphrase and salt into the key. The IV
' and salt come from ASCII strings, and plaintext is encoded as UTF-8. The short overloads supply
' fixed values to the full versions. Text decrypts only when both calls use the same passphrase,
' salt, iteration count, IV and key size.
Imports System
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Public Class Security

    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String) As String
        ' The two-argument overloads fix the salt, iterations, IV and 256-bit key size, and the
        ' one-argument overloads also fix the passphrase, so their output only round-trips with
        ' the matching overload.
        Return Decrypt(cipherText, passPhrase, "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)
    End Function

    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String) As String
        Return Encrypt(plainText, passPhrase, "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)
    End Function

    Public Shared Function Decrypt(ByVal cipherText As String) As String
        Return Decrypt(cipherText, "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)
    End Function

    Public Shared Function Encrypt(ByVal plainText As String) As String
        Return Encrypt(plainText, "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)
    End Function

    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Int32, ByVal initVector As String, ByVal keySize As Int32) As String

        Dim initVectorBytes As Byte()
        ' The IV must be 16 ASCII bytes to fit RijndaelManaged's default 128-bit block;
        ' CreateEncryptor rejects any other length.
        initVectorBytes = Encoding.ASCII.GetBytes(initVector)

        Dim saltValueBytes As Byte()
        saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

        Dim plainTextBytes As Byte()
        plainTextBytes = Encoding.UTF8.GetBytes(plainText)

        Dim password As Rfc2898DeriveBytes
        password = New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

        Dim keyBytes As Byte()
        ' Key length in bytes is keySize / 8, for example 256 / 8 = 32; Rijndael accepts 128, 192
        ' or 256 bits.
        keyBytes = password.GetBytes(CType(keySize / 8, Int32))

        Dim symmetricKey As RijndaelManaged
        symmetricKey = New RijndaelManaged()

        symmetricKey.Mode = CipherMode.CBC

        Dim encryptor As ICryptoTransform
        encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

        Dim memoryStream As MemoryStream
        memoryStream = New MemoryStream()

        Dim cryptoStream As CryptoStream
        cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)

        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
        ' FlushFinalBlock pads and writes the last block, so ciphertext is a multiple of 16 bytes.
        ' "Hello, World!" (13 bytes) becomes 16 bytes, which is 24 Base64 characters.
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
    ''' Reverses Encrypt with the same derivation. Invalid Base64 raises FormatException, and a
    ''' wrong passphrase, salt or IV usually fails the padding check with a CryptographicException
    ''' during reading.
    ''' </summary>
    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Dim initVectorBytes As Byte()
        initVectorBytes = Encoding.ASCII.GetBytes(initVector)

        Dim saltValueBytes As Byte()
        saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

        Dim cipherTextBytes As Byte()
        cipherTextBytes = Convert.FromBase64String(cipherText)

        Dim password As Rfc2898DeriveBytes
        password = New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

        Dim keyBytes As Byte()
        keyBytes = password.GetBytes(CType(keySize / 8, Int32))

        Dim symmetricKey As RijndaelManaged
        symmetricKey = New RijndaelManaged()

        symmetricKey.Mode = CipherMode.CBC

        Dim decryptor As ICryptoTransform
        decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

        Dim memoryStream As MemoryStream
        memoryStream = New MemoryStream(cipherTextBytes)

        Dim cryptoStream As CryptoStream
        cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

        Dim plainTextBytes As Byte()
        ' ReDim gives cipherTextBytes.Length + 1 elements. Unpadded plaintext is always shorter
        ' than the ciphertext, so it fits.
        ReDim plainTextBytes(cipherTextBytes.Length)

        Dim decryptedByteCount As Integer
        Dim bytesRead As Integer
        ' Read can return fewer bytes than requested, so reading continues until it returns 0.
        Do
            bytesRead = cryptoStream.Read(plainTextBytes, decryptedByteCount, plainTextBytes.Length - decryptedByteCount)
            decryptedByteCount += bytesRead
        Loop While bytesRead > 0

        memoryStream.Close()
        cryptoStream.Close()

        Dim plainText As String
        ' Only the decrypted byte count is decoded, so the unused zero bytes at the end of the
        ' buffer are not part of the string.
        plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

        Return plainText

    End Function

    ''' <summary>
    ''' Shows a round trip, printing the plaintext, the Base64 ciphertext and the decrypted text. It
    ''' is an instance member, so it needs a Security object to call.
    ''' </summary>
    Public Sub Main()

        Dim plainText As String
        plainText = "Hello, World!"

        Dim passPhrase As String
        passPhrase = "Pas5pr@se"        ' can be any string

        Dim saltValue As String
        saltValue = "s@1tValue"        ' can be any string

        Dim hashAlgorithm As String
        hashAlgorithm = "SHA1"

        Dim passwordIterations As Integer
        passwordIterations = 2              ' can be any number

        Dim initVector As String
        initVector = "@1B2c3D4e5F6g7H8" ' must be 16 bytes

        Dim keySize As Integer
        keySize = 256            ' can be 192 or 128

        Console.WriteLine(String.Format("Plaintext : {0}", plainText))

        Dim cipherText As String
        cipherText = Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Console.WriteLine(String.Format("Encrypted : {0}", cipherText))

        plainText = Decrypt(cipherText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Console.WriteLine(String.Format("Decrypted : {0}", plainText))

    End Sub

End Class
