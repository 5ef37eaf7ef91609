' Encrypts and decrypts strings with Rijndael in CBC mode, deriving the key from a passphrase and
' salt through Rfc2898DeriveBytes and carrying ciphertext as Base64 text. The seven-argument
' Encrypt and Decrypt do the work. The shorter overloads fill in a fixed salt, iteration count, IV
' and 256-bit key size, and the one-argument pair also supplies a built-in passphrase and maps an
' empty string to an empty string. Text round-trips only when both sides use identical parameters.
' Main prints a sample round trip to the console.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Public Class Security
    ''' <summary>
    ''' Empty instance constructor; every member except Main is Shared.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Must be given the same passPhrase that encrypted the text, since the other parameters are
    ''' the fixed defaults shared with Encrypt(plainText, passPhrase). Unlike the one-argument
    ''' overload, an empty cipherText is not short-circuited.
    ''' </summary>
    Public Shared Function Decrypt(cipherText As String, passPhrase As String) As String
        Dim saltValue As String = "<SALT_VALUE>"
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2
        Dim initVector As String = "@1B2c3D4e5F6g7H8"
        Dim keySize As Integer = 256

        Return Decrypt(cipherText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

    End Function

    Public Shared Function Encrypt(plainText As String, passPhrase As String) As String
        Dim saltValue As String = "<SALT_VALUE>"
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2
        Dim initVector As String = "@1B2c3D4e5F6g7H8"
        Dim keySize As Integer = 256

        Return Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
    End Function


    ''' <summary>
    ''' Any change to these defaults makes text produced by the matching one-argument Encrypt
    ''' undecryptable, so both overloads must change together.
    ''' </summary>
    Public Shared Function Decrypt(cipherText As String) As String
        Dim passPhrase As String = "<PASSPHRASE>"
        Dim saltValue As String = "<SALT_VALUE>"
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2
        Dim initVector As String = "@1B2c3D4e5F6g7H8"
        Dim keySize As Integer = 256

        ' Pairs with Encrypt(plainText), which also maps empty to empty, so blank values
        ' round-trip without calling the cipher.
        If cipherText = String.Empty Then
            Return String.Empty
        End If

        Return Decrypt(cipherText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
    End Function

    Public Shared Function Encrypt(plainText As String) As String
        Dim passPhrase As String = "<PASSPHRASE>"
        Dim saltValue As String = "<SALT_VALUE>"
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2
        Dim initVector As String = "@1B2c3D4e5F6g7H8"
        Dim keySize As Integer = 256

        If plainText = String.Empty Then
            Return String.Empty
        End If

        Return Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
    End Function

    ''' <summary>
    ''' keySize is in bits and is divided by 8 for the byte count, so 256 gives a 32-byte key. The
    ''' IV is taken as ASCII bytes and must be 16 long to match the default 128-bit block. With the
    ''' default PKCS7 padding, output fills whole 16-byte blocks: Hello, World! is 13 bytes,
    ''' encrypts to 16, and becomes 24 Base64 characters.
    ''' </summary>
    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
        Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
        Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
        Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
        Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))
        Dim symmetricKey As New RijndaelManaged()
        symmetricKey.Mode = CipherMode.CBC
        Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
        Dim memoryStream As New MemoryStream()
        Dim cryptoStream As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
        ' FlushFinalBlock writes the padded last block; reading the MemoryStream before it would
        ' drop that block.
        cryptoStream.FlushFinalBlock()
        Dim cipherTextBytes As Byte() = memoryStream.ToArray()
        memoryStream.Close()
        cryptoStream.Close()
        Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)
        Dim EncryptObfus As String = cipherText
        Return EncryptObfus
    End Function

    ''' <summary>
    ''' Reverses Encrypt: it decodes the Base64, derives the same key from passPhrase, salt and
    ''' iteration count, decrypts, and reads the bytes as UTF-8. Malformed Base64 raises
    ''' FormatException, and a wrong passphrase or parameter usually fails with a
    ''' CryptographicException when the padding is checked.
    ''' </summary>
    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
        Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
        Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)
        Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
        Dim keyBytes As Byte() = password.GetBytes(CInt(keySize / 8))
        Dim symmetricKey As New RijndaelManaged()
        symmetricKey.Mode = CipherMode.CBC
        Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
        Dim memoryStream As New MemoryStream(cipherTextBytes)
        Dim cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)
        ' New Byte(n) in VB allocates n + 1 elements, and decrypted data is never longer than the
        ' ciphertext, so the buffer always fits.
        Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}
        Dim decryptedByteCount As Integer
        Dim bytesRead As Integer
        Do
            ' Reads until Read returns 0, advancing the offset each time. decryptedByteCount ends
            ' as the plaintext length with padding already removed, and only that many bytes are
            ' decoded.
            bytesRead = cryptoStream.Read(plainTextBytes, decryptedByteCount, plainTextBytes.Length - decryptedByteCount)
            decryptedByteCount += bytesRead
        Loop While bytesRead > 0
        memoryStream.Close()
        cryptoStream.Close()
        Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

        Dim DecryptDeObfus As String = plainText
        Return DecryptDeObfus
    End Function

    ''' <summary>
    ''' Demonstration round trip: it encrypts a sample string with explicit parameters and prints
    ''' the plaintext, the Base64 ciphertext and the decrypted text, which match when the parameters
    ''' agree.
    ''' </summary>
    Public Sub Main()
        Dim plainText As String = "Hello, World!"
        ' original plaintext
        Dim passPhrase As String = "<PASSPHRASE>"
        ' can be any string
        Dim saltValue As String = "<SALT_VALUE>"
        ' can be any string
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2
        ' can be any number
        Dim initVector As String = "@1B2c3D4e5F6g7H8"
        ' must be 16 bytes
        Dim keySize As Integer = 256

        ' can be 192 or 128
        Console.WriteLine(String.Format("Plaintext : {0}", plainText))

        Dim cipherText As String = Encrypt(plainText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Console.WriteLine(String.Format("Encrypted : {0}", cipherText))

        plainText = Decrypt(cipherText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Console.WriteLine(String.Format("Decrypted : {0}", plainText))
    End Sub
End Class
