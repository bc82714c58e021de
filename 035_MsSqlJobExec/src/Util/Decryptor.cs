using System.Text;
using System.Security.Cryptography;
using MsSqlJobExec.Common;

namespace MsSqlJobExec.Util
{
    /// <summary>
    /// Agent-passed information is browsable via SQL Server Profiler. Very bad. Encrypt it before we get it.
    /// 
    /// Not meant for long-term archival or persistence-level encryption. These are not keys to treasure
    /// </summary>
    internal static class Decryptor
    {
        private const int CryptKeySize = 16;

        #region // Generate a hash string for this combination of text input and supplied password
        public static bool HashCompare(string hashToMatch, string textToHash)
        {
            return hashToMatch.ToUpper().Equals(Md5Hash(textToHash));
        }

        static string Md5Hash(string input)
        {
            MD5 md5 = System.Security.Cryptography.MD5.Create();
            md5.Initialize();
            byte[] data = md5.ComputeHash(Encoding.UTF8.GetBytes(input));

            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < data.Length; i++)
                sb.Append(data[i].ToString("X2"));

            return sb.ToString().ToUpper();
        }
        #endregion

        #region // Decryption routines
        public static string Decrypt(string encryptedText, string key)
        {
            byte[] decryptedBytes;

            // Set up the decryptor, with things like block size and mode
            using (var managedKeyCipher = new RijndaelManaged
                   {
                       Mode = CipherMode.ECB,
                       Padding = PaddingMode.PKCS7,
                       KeySize = 0x100,
                       BlockSize = 0x80
                   })
            {
                var cryptChars = encryptedText.ToCharArray();
                var bytesFromCryptChars = GetCryptDataFromBase64(cryptChars);

                managedKeyCipher.Key = CreateDecryptionKeyBytes(key);

                // Create the magic decryption machine!
                decryptedBytes = managedKeyCipher.CreateDecryptor().TransformFinalBlock(bytesFromCryptChars, 0, bytesFromCryptChars.Length);
            }

            return Encoding.UTF8.GetString(decryptedBytes);
        }

        private static byte[] GetCryptDataFromBase64(char[] cryptChars)
        {
            return System.Convert.FromBase64CharArray(cryptChars, 0, cryptChars.Length);
        }

        private static byte[] CreateDecryptionKeyBytes(string pwd)
        {
            // The key must be 16 bytes
            if (pwd.Length < CryptKeySize)
                pwd = (pwd + AppConsts.Keypad).Substring(0, CryptKeySize);

            if (pwd.Length > CryptKeySize)
                pwd = pwd.Substring(0, CryptKeySize);

            return Encoding.UTF8.GetBytes(pwd);
        }
        #endregion
    }
}
