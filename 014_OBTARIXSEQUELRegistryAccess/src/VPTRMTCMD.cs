using System;
using Microsoft.Win32;
using System.Text;
using System.Security.Cryptography;

namespace OBTARIX.SEQUEL.RegistryAccess {
public class VPTRMTCMD{
    string regKeyPath;

    /// <summary>
    /// This will return an array where array position 0 is the User ID and position 1 is
    /// the password eg string[] myArray = (string[])getUserPassword.
    /// </summary>
    public string[] getUserPassword(string inSrvName)
    {
        string[] myArray = new string[2];

        try
        {
            regKeyPath = @"SOFTWARE\WOW6432Node\Sequel ViewPoint\VPTRMTCMD\";
            RegistryKey myKey = Registry.LocalMachine.OpenSubKey(regKeyPath + inSrvName);

            if (myKey != null)
            {
                myArray[0] = myKey.GetValue("UserID").ToString();
                myArray[1] = Decrypt(myKey.GetValue("Password").ToString(), myKey.GetValue("Host").ToString() + "_Sequel");
            }
            else
            {
                regKeyPath = @"SOFTWARE\Sequel ViewPoint\VPTRMTCMD\";
                RegistryKey myOldKey = Registry.LocalMachine.OpenSubKey(regKeyPath + inSrvName);

                if(myOldKey != null)
                {
                    myArray[0] = myOldKey.GetValue("UserID").ToString();
                    myArray[1] = Decrypt(myOldKey.GetValue("Password").ToString(), myOldKey.GetValue("Host").ToString() + "_Sequel");
                }
            }

            return myArray;

        }
        catch (Exception ex)
        {
            myArray[0] = "ERROR";
            myArray[1] = ex.Message.ToString();
            return myArray;
        }

    }

    /// <summary>
    /// This will decrypt the password
    /// </summary>
    private static string Decrypt(string text, string password = "sequel")
    {
        var rij = new RijndaelManaged();
        var pwd = new MD5CryptoServiceProvider();
        var rijnKey = new byte[32];
        var pwdHash = pwd.ComputeHash(Encoding.ASCII.GetBytes(password));
        Array.Copy(pwdHash, 0, rijnKey, 0, 16);
        Array.Copy(pwdHash, 0, rijnKey, 15, 16);
        rij.Key = rijnKey;

        rij.Mode = CipherMode.ECB;
        var trans = rij.CreateDecryptor();

        var base64Encrypted = Convert.FromBase64String(text);
        return Encoding.ASCII.GetString(trans.TransformFinalBlock(base64Encrypted, 0, base64Encrypted.Length));
    }

}
}
