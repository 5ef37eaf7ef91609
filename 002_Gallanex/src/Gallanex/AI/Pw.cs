/*
 * Protects strings with Windows DPAPI and reads them back, while still accepting text stored in an
 * older passphrase-based Rijndael CBC format. Encrypt outputs "DPAPI:" followed by Base64. Decrypt
 * first follows that prefix, then tries unprefixed text as DPAPI Base64, and only when that fails
 * decodes it with the legacy routine. The single-argument overloads use machine scope, so the
 * values can be read back by any account on the same computer but not on another computer.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Gallanex.AI
{
    public static class Pw
    {
        /// <summary>
        /// These constants feed only the legacy routines. Changing any of them stops earlier stored
        /// values from decrypting.
        /// </summary>
        private const string DefaultPassPhrase = "<LEGACY_PASS_PHRASE>";
        private const string DefaultSaltValue = "<LEGACY_SALT_VALUE>";
        private const string DefaultHashAlgorithm = "SHA1";
        private const int DefaultPasswordIterations = 2;
        private const string DefaultInitVector = "@1B2c3D4e5F6g7H8";
        private const int DefaultKeySize = 256;
        /// <summary>
        /// Marks text produced by Encrypt. Decrypt matches it case-sensitively.
        /// </summary>
        private const string DpapiPrefix = "DPAPI:";

        public static string Encrypt(string plainText)
        {
            return Encrypt(plainText, DataProtectionScope.LocalMachine);
        }

        public static string Encrypt(string plainText, DataProtectionScope protectionScope)
        {
            // Null becomes an empty string rather than a prefixed value, so a round trip of null
            // comes back as "".
            if (plainText == null)
            {
                return string.Empty;
            }

            byte[] plainBytes = Encoding.UTF8.GetBytes(plainText);
            // No extra entropy is passed, so only the scope decides who can unprotect the data.
            byte[] encryptedBytes = ProtectedData.Protect(plainBytes, null, protectionScope);
            return DpapiPrefix + Convert.ToBase64String(encryptedBytes);
        }

        public static string Decrypt(string cipherText)
        {
            return Decrypt(cipherText, DataProtectionScope.LocalMachine);
        }

        public static string Decrypt(string cipherText, DataProtectionScope protectionScope)
        {
            // Null, empty or whitespace input returns "" without any crypto call.
            if (string.IsNullOrWhiteSpace(cipherText))
            {
                return string.Empty;
            }

            // Prefixed text that is not valid Base64, or that fails to unprotect, throws here and
            // does not fall back to the legacy path.
            if (cipherText.StartsWith(DpapiPrefix, StringComparison.Ordinal))
            {
                string encryptedBase64 = cipherText.Substring(DpapiPrefix.Length);
                return DecryptDpapi(encryptedBase64, protectionScope);
            }

            // Unprefixed text may still be DPAPI Base64. A Base64 or DPAPI failure just moves on
            // to the legacy decoder.
            if (TryDecryptDpapi(cipherText, protectionScope, out var dpapiPlainText))
            {
                return dpapiPlainText;
            }

            // If the legacy decode also fails, its FormatException or CryptographicException
            // reaches the caller.
            return DecryptLegacy(
                cipherText,
                DefaultPassPhrase,
                DefaultSaltValue,
                DefaultHashAlgorithm,
                DefaultPasswordIterations,
                DefaultInitVector,
                DefaultKeySize);
        }

        private static string DecryptDpapi(string cipherText, DataProtectionScope protectionScope)
        {
            byte[] cipherBytes = Convert.FromBase64String(cipherText);
            byte[] plainBytes = ProtectedData.Unprotect(cipherBytes, null, protectionScope);
            return Encoding.UTF8.GetString(plainBytes);
        }

        private static bool TryDecryptDpapi(
            string cipherText,
            DataProtectionScope protectionScope,
            out string plainText)
        {
            // Assigned first because an out parameter must be set on every path, including the
            // false returns.
            plainText = string.Empty;
            try
            {
                plainText = DecryptDpapi(cipherText, protectionScope);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
            catch (CryptographicException)
            {
                return false;
            }
        }

        private static string DecryptLegacy(
            string cipherText,
            string passPhrase,
            string saltValue,
            string hashAlgorithm,
            int passwordIterations,
            string initVector,
            int keySize)
        {
            // Keep the old values for backwards compatibility with data that was saved
            // using the previous hard-coded algorithm.
            byte[] initVectorBytes = Encoding.ASCII.GetBytes(initVector);
            // The 16 ASCII characters of the init vector give the 16-byte IV that
            // RijndaelManaged's default 128-bit block needs.
            byte[] saltValueBytes = Encoding.ASCII.GetBytes(saltValue);
            byte[] cipherTextBytes = Convert.FromBase64String(cipherText);

            using (PasswordDeriveBytes password = new PasswordDeriveBytes(
                passPhrase,
                saltValueBytes,
                hashAlgorithm,
                passwordIterations))
            {
                // keySize is in bits, so 256 / 8 gives a 32-byte key.
                byte[] keyBytes = password.GetBytes(keySize / 8);

                using (RijndaelManaged symmetricKey = new RijndaelManaged())
                {
                    symmetricKey.Mode = CipherMode.CBC;

                    using (ICryptoTransform decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes))
                    using (MemoryStream memoryStream = new MemoryStream(cipherTextBytes))
                    using (CryptoStream cryptoStream = new CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read))
                    {
                        // Padded CBC output is never longer than its ciphertext, so a buffer the
                        // size of the ciphertext is enough.
                        byte[] decryptedBytes = new byte[cipherTextBytes.Length];
                        // Read until the stream ends; the total count, not the buffer length, bounds
                        // the decoded text.
                        int decryptedByteCount = 0;
                        int read;
                        while ((read = cryptoStream.Read(decryptedBytes, decryptedByteCount, decryptedBytes.Length - decryptedByteCount)) > 0)
                        {
                            decryptedByteCount += read;
                        }
                        return Encoding.UTF8.GetString(decryptedBytes, 0, decryptedByteCount);
                    }
                }
            }
        }

        /// <summary>
        /// Legacy-only helper for test/migration scenarios. New code must call <see cref="Encrypt(string)"/>.
        /// Returns legacy RijndaelManaged CBC ciphertext WITHOUT the DPAPI: prefix.
        /// </summary>
        public static string EncryptLegacy(string plainText)
        {
            // Decrypt still tries DPAPI first on this output, and reaches the legacy path only
            // after that attempt fails.
            return EncryptLegacy(plainText, DefaultPassPhrase, DefaultSaltValue, DefaultHashAlgorithm, DefaultPasswordIterations, DefaultInitVector, DefaultKeySize);
        }

        private static string EncryptLegacy(
            string plainText,
            string passPhrase,
            string saltValue,
            string hashAlgorithm,
            int passwordIterations,
            string initVector,
            int keySize)
        {
            byte[] initVectorBytes = Encoding.ASCII.GetBytes(initVector);
            byte[] saltValueBytes = Encoding.ASCII.GetBytes(saltValue);
            // Null is encrypted as empty text, which gives one padded 16-byte block, or 24 Base64
            // characters.
            byte[] plainTextBytes = Encoding.UTF8.GetBytes(plainText ?? string.Empty);

            using (PasswordDeriveBytes password = new PasswordDeriveBytes(
                passPhrase,
                saltValueBytes,
                hashAlgorithm,
                passwordIterations))
            {
                byte[] keyBytes = password.GetBytes(keySize / 8);

                using (RijndaelManaged symmetricKey = new RijndaelManaged())
                {
                    symmetricKey.Mode = CipherMode.CBC;

                    using (ICryptoTransform encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes))
                    using (MemoryStream memoryStream = new MemoryStream())
                    using (CryptoStream cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write))
                    {
                        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length);
                        // Writes the final padded block. ToArray would miss the last block if it
                        // ran before this call.
                        cryptoStream.FlushFinalBlock();
                        return Convert.ToBase64String(memoryStream.ToArray());
                    }
                }
            }
        }
    }
}
