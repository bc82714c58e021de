/*
 * Tests plug-in loading, argument parsing and token checking by calling internal and private
 * members through reflection. Call finds a static method by type name in the assembly that holds
 * AppLogic and rethrows the inner exception, so assertions see the real exception type. Parse
 * builds the agent's argument the way the agent does, by joining the lines with "\n" and
 * base64-encoding their UTF-8 bytes, then hands it to the command builder. The token and password
 * tests derive their hash and key from the Job and Token constants.
 */
using System;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using MsSqlJobExec;
using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Enums;
using Xunit;

namespace MsSqlJobExecSmo10.Tests
{
    // 035 loads the plug-ins built beside it; AssemblyChooser, CommandBuilder and the token check are
    // internal or private, so they are reached by name. Backslash paths need MONO_IOMAP=all (the .runsettings).
    public class PluginLoadingTests
    {
        private const string Job = "NightlyLoad";
        private const string Token = "Global\\VpStop42";

        /// <summary>
        /// Looks for public and non-public static methods. A name that is not found leaves m null,
        /// and the Invoke call then throws.
        /// </summary>
        private static object Call(string typeName, string method, params object[] args)
        {
            var m = typeof(AppLogic).Assembly.GetType(typeName)
                .GetMethod(method, BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
            try { return m.Invoke(null, args); }
            catch (TargetInvocationException e) { throw e.InnerException; }
        }

        /// <summary>
        /// BitConverter.ToString gives upper-case hex pairs joined by dashes, so removing the
        /// dashes leaves a 32-character upper-case digest.
        /// </summary>
        private static string Md5(string text)
        {
            using (var md5 = MD5.Create())
                return BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(text))).Replace("-", "");
        }

        // The argument the agent passes: base64 of lines " -<letter> <value>".
        private static JobCommand Parse(params string[] chunks)
        {
            var text = string.Join("\n", chunks);
            return (JobCommand)Call("MsSqlJobExec.Util.CommandBuilder", "CreateJobCommandFromArgs",
                Convert.ToBase64String(Encoding.UTF8.GetBytes(text)));
        }

        [Theory]
        [InlineData(8, "MsSqlJobExec.Dmo.DLL", "MsSqlJobExec.Dmo.MsSqlJobExecDmoImpl")]
        [InlineData(9, "MsSqlJobExec.Smo9.DLL", "MsSqlJobExec.Smo9.MsSqlJobExecSmoImpl9")]
        [InlineData(10, "MsSqlJobExec.Smo10.DLL", "MsSqlJobExec.Smo10.MsSqlJobExecSmoImpl")]
        public void LoadCreatesThePlugInForTheServerVersion(int version, string file, string type)
        {
            // The SqlServerVersion in the command picks the plug-in assembly and type that Load
            // creates.
            var api = (IExecMsSqlJobCommand)Call("MsSqlJobExec.AssemblyChooser", "Load",
                new JobCommand { SqlServerVersion = version });

            Assert.Equal(type, api.GetType().FullName);
            // The file name is compared without regard to case, because the file's extension is
            // written in upper case.
            Assert.Equal(file, Path.GetFileName(api.GetType().Assembly.Location), StringComparer.OrdinalIgnoreCase);
        }

        // The server's run status maps to the JobStatus of the same name.
        [Theory]
        [InlineData(8, "SQLDMOJobExecution_BetweenRetries", JobStatus.BetweenRetries)]
        [InlineData(10, "Suspended", JobStatus.Suspended)]
        public void CurrentRunStatusMapsToTheSameJobStatus(int version, string status, JobStatus expected)
        {
            var api = (IExecMsSqlJobCommand)Call("MsSqlJobExec.AssemblyChooser", "Load",
                new JobCommand { SqlServerVersion = version });
            // GetCurrentJobStatus is a private static method on the plug-in type. Its parameter's
            // enum type is read from the signature, so each plug-in's own status enum is parsed by
            // name.
            var map = api.GetType().GetMethod("GetCurrentJobStatus", BindingFlags.Static | BindingFlags.NonPublic);

            Assert.Equal(expected, map.Invoke(null, new[] { Enum.Parse(map.GetParameters()[0].ParameterType, status) }));
        }

        [Theory]
        [InlineData(11, "MsSqlJobExec.Smo11.DLL")]
        [InlineData(12, "MsSqlJobExec.Smo.DLL")]
        [InlineData(14, "MsSqlJobExec.Smo14.DLL")]
        public void LoadFailsWithFileNotFoundForVersionsWithoutAPlugIn(int version, string file)
        {
            // For these versions no plug-in file is present, and Load throws a
            // FileNotFoundException that names the expected file.
            var e = Assert.Throws<FileNotFoundException>(() => Call("MsSqlJobExec.AssemblyChooser", "Load",
                new JobCommand { SqlServerVersion = version }));

            // The exception's FileName may be null, in which case the message is searched instead.
            Assert.Contains(file, e.FileName ?? e.Message);
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void SecurityTokenMustBeTheHashOfJobAndToken(bool right)
        {
            // The right hash is the lower-case MD5 of job, token, job again, and a fixed string.
            // The wrong one is the upper-case MD5 of job and token alone.
            var hash = right ? Md5(Job + Token + Job + "HASH_SALT_PLACEHOLDER").ToLower() : Md5(Job + Token);
            var cmd = Parse(" -j " + Job, " -x " + Token, " -u sa", " -p pw", " -z " + hash);

            // Record.Exception returns null when the call succeeds, so a valid token leaves e
            // null.
            var e = Record.Exception(() => Call("MsSqlJobExec.AppLogic", "ValidateSecurityToken", cmd));

            if (right)
                Assert.Null(e);
            else
                Assert.Equal("Security hash calculation failed.", Assert.IsType<CryptographicException>(e).Message);
        }

        [Fact]
        public void CancelSwitchSetsCancelMode()
        {
            // Cancel mode is parsed without any token or hash lines.
            var cmd = Parse(" -j " + Job, " -u sa", " -c ");

            Assert.Equal(ExecMode.Cancel, cmd.ExecMode);
        }

        [Fact]
        public void EncryptedPasswordIsDecryptedWithJobAndTokenAndLosesItsPrefix()
        {
            // Key: job name + token, cut or padded with AppConsts.Keypad to 16 characters.
            var key = Encoding.UTF8.GetBytes((Job + Token).Substring(0, 16));
            // The 15 characters before "s3cr&t" are the prefix that decryption removes.
            byte[] plain = Encoding.UTF8.GetBytes("0123456789ABCDEs3cr&t");
            string encrypted;
            using (var aes = Aes.Create())
            {
                // ECB with PKCS7 padding must match what the decryptor uses, or the decrypted text
                // will not match.
                aes.Mode = CipherMode.ECB;
                aes.Padding = PaddingMode.PKCS7;
                aes.Key = key;
                encrypted = Convert.ToBase64String(aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length));
            }

            // The -e line marks the password as encrypted. Parsing does not check the hash, so the
            // placeholder " -z 0" is enough here.
            var cmd = Parse(" -j " + Job, " -x " + Token, " -u sa", " -p " + encrypted, " -e ", " -z 0");

            Assert.Equal("s3cr&t", cmd.Password);
        }
    }
}
