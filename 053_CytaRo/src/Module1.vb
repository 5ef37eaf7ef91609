Imports System
Imports System.Text
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports System.Security.Cryptography
Module Module1

    Public Sub Main()

        Dim plainText As String = "Hello, World!"
        Dim passPhrase As String = "Pas5pr@se"        ' can be any string
        Dim saltValue As String = "s@1tValue"        ' can be any string
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2                  ' can be any number
        Dim initVector As String = "@1B2c3D4e5F6g7H8" ' must be 16 bytes
        Dim keySize As Integer = 256                ' can be 192 or 128

        Console.WriteLine(String.Format("Plaintext : {0}", plainText))

        ' Encrypt the string.
        Dim cipherText As String = Pw.Encrypt(plainText, _
                                                    passPhrase, _
                                                    saltValue, _
                                                    hashAlgorithm, _
                                                    passwordIterations, _
                                                    initVector, _
                                                    keySize)

        Console.WriteLine(String.Format("Encrypted : {0}", cipherText))

        ' Decrypt the string.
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
        Overloads Public Shared Function Decrypt(ByVal cipherText As String) As String
            Dim passPhrase As String = "Pas5pr@se"  ' can be any string
            Dim saltValue As String = "s@1tValue"        ' can be any string
            Dim hashAlgorithm As String = "SHA1"
            Dim passwordIterations As Integer = 2                  ' can be any number
            Dim initVector As String = "@1B2c3D4e5F6g7H8" ' must be 16 bytes
            Dim keySize As Integer = 256                ' can be 192 or 128

            ' Decrypt the string.
            Return Decrypt(cipherText, _
                              passPhrase, _
                              saltValue, _
                              hashAlgorithm, _
                              passwordIterations, _
                              initVector, _
                              keySize)
        End Function

        Overloads Public Shared Function Encrypt(ByVal plainText As String) As String

            Dim passPhrase As String = "Pas5pr@se"  ' can be any string
            Dim saltValue As String = "s@1tValue"        ' can be any string
            Dim hashAlgorithm As String = "SHA1"
            Dim passwordIterations As Integer = 2                  ' can be any number
            Dim initVector As String = "@1B2c3D4e5F6g7H8" ' must be 16 bytes
            Dim keySize As Integer = 256                ' can be 192 or 128

            ' Encrypt the string.
            Return Encrypt(plainText, _
                          passPhrase, _
                          saltValue, _
                          hashAlgorithm, _
                          passwordIterations, _
                          initVector, _
                          keySize)

        End Function

        ' Encrypt a string.
        ' 
        ' Plaintext is the text to encrypt.
        ' 
        ' PassPhrase and SaltValue are used to randomize 
        ' encryption.
        ' 
        ' HashAlgorithm is accepted but not used; the key is
        ' derived with Rfc2898DeriveBytes.
        ' 
        ' PasswordIterations specifies how many iterations
        ' are used when deriving the key.
        ' 
        ' InitVector must be 16 ASCII characters long.
        ' It is the initialization vector used by the CBC
        ' encryption mode.
        ' 
        ' KeySize can be set to 128, 192, or 256.
        Overloads Public Shared Function Encrypt(ByVal plainText As String, _
    ByVal passPhrase As String, _
    ByVal saltValue As String, _
    ByVal hashAlgorithm As String, _
    ByVal passwordIterations As Integer, _
    ByVal initVector As String, _
    ByVal keySize As Integer) As String
            ' Convert strings defining encryption key

            Dim cipherText As String

            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim keyBytes As Byte()
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

            ' First, we must create a password, from which the key 
            ' will be derived. This password will be generated from 
            ' the specified passphrase and salt value in several iterations.
            Dim password As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

            ' Use the password to generate pseudo-random bytes 
            ' for the encryption key. Specify the size of the 
            ' key in bytes (instead of bits).
            keyBytes = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As RijndaelManaged = New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher 
            ' Block Chaining (CBC). Use default options for 
            ' other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate encryptor from the existing key bytes and 
            ' initialization vector. Key size will be defined 
            ' based on the number of the key bytes.
            Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, _
                                                                            initVectorBytes)

            ' Define memory stream which will be used to hold 
            ' encrypted data.
            Dim memoryStream As MemoryStream = New MemoryStream()

            ' Define crypto stream which writes encrypted data
            ' into the memory stream.
            Dim cryptoStream As CryptoStream = New CryptoStream(memoryStream, _
                                                                encryptor, _
                                                                CryptoStreamMode.Write)

            ' Start encrypting.
            cryptoStream.Write(plainTextBytes, _
                                0, plainTextBytes.Length)

            ' Finish encrypting.
            cryptoStream.FlushFinalBlock()

            ' Convert our encrypted data from a memory stream into 
            ' a byte array.
            Dim cipherTextBytes As Byte() = memoryStream.ToArray()

            ' Close both streams.
            memoryStream.Close()
            cryptoStream.Close()

            ' Convert encrypted data into a base64-encoded string.
            cipherText = Convert.ToBase64String(cipherTextBytes)

            ' Return encrypted string.
            Encrypt = cipherText
        End Function

        ' Decrypt a string.
        ' 
        ' CipherText is the text to decrypt.
        ' 
        ' PassPhrase and SaltValue are required to regenerate 
        ' the key and IV used for encryption.
        ' 
        ' HashAlgorithm is accepted but not used; the key is
        ' derived with Rfc2898DeriveBytes.
        ' 
        ' PasswordIterations specifies how many iterations
        ' are used when deriving the key. It must match the
        ' value used for encryption.
        ' 
        ' InitVector must be 16 ASCII characters long.
        ' It is the initialization vector used by the CBC
        ' encryption mode. It must match the initialization
        ' vector used for encryption.
        ' 
        ' KeySize can be set to 128, 192, or 256. It must 
        ' match the key size used for encryption.
        Overloads Public Shared Function Decrypt(ByVal cipherText As String, _
                                                 ByVal passPhrase As String, _
                                                 ByVal saltValue As String, _
                                                 ByVal hashAlgorithm As String, _
                                                 ByVal passwordIterations As Integer, _
                                                 ByVal initVector As String, _
                                                 ByVal keySize As Integer) As String
        
            ' Convert strings defining encryption key 
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim keyBytes As Byte()
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)


            ' Convert our ciphertext into a byte array.
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

            ' First, we must create a password, from which the key 
            ' will be derived. This password will be generated from 
            ' the specified passphrase and salt value in several iterations.
            Dim password As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(passPhrase, _
                                                                        saltValueBytes, _
                                                                        passwordIterations)

            ' Use the password to generate pseudo-random bytes for the encryption
            ' key. Specify the size of the key in bytes (instead of bits).
            keyBytes = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As RijndaelManaged = New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher Block Chaining
            ' (CBC). Use default options for other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate decryptor from the existing key bytes and initialization 
            ' vector. Key size will be defined based on the number of the key 
            ' bytes.
            Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, _
                                                                             initVectorBytes)

            ' Define memory stream which will be used to hold encrypted data.
            Dim memoryStream As MemoryStream = New MemoryStream(cipherTextBytes)

            ' Define crypto stream which reads and decrypts the data.
            Dim cryptoStream As CryptoStream = New CryptoStream(memoryStream, _
                                                                decryptor, _
                                                                CryptoStreamMode.Read)

            ' Since at this point we don't know what the size of decrypted data
            ' will be, allocate the buffer long enough to hold ciphertext;
            ' plaintext is never longer than ciphertext.
            Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}

            ' Start decrypting.
            Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, _
                                                                  0, _
                                                                  plainTextBytes.Length)

            ' Close both streams.
            memoryStream.Close()
            cryptoStream.Close()

            ' Convert decrypted data into a string. 
            ' Let us assume that the original plaintext string was UTF8-encoded.
            Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, _
                                                              0, _
                                                              decryptedByteCount)

            ' Return decrypted string.
            Decrypt = plainText
        End Function
    End Class


End Module
