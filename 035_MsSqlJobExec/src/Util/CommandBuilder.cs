using System;
using System.Text;

using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Enums;
using MsSqlJobExec.Common.Exceptions;

namespace MsSqlJobExec.Util
{
    internal static class CommandBuilder
    {
        /// <summary>
        /// Build a string of a JobCommand from a Base64 encoded string passed in by the Agent
        /// </summary>
        /// <param name="arg">Base64 encoding</param>
        /// <returns>A supporting data structure that will populate a JobCommand with information</returns>
        private static JobCommand GetJobCommand(string arg)
        {
            var jobCmd = new JobCommand {OriginalCommandArguments = DecodeFromBase64(arg)};

            var cmdChunks = jobCmd.OriginalCommandArguments.Split(AppConsts.SplitChars, StringSplitOptions.RemoveEmptyEntries);

            // Now take the command-chunk identifier we used in the Agent, and use it to populate this with values
            foreach (var cmdChunk in cmdChunks)
            {
                // First char is the ID we attached to it, per the Agent...
                var commandFlag = (CommandFlags)cmdChunk.ToCharArray()[2];

                // ...followed by a dash, followed by the single space we used to join these up (see SplitChars). 
                AssignCommandFlag(jobCmd, commandFlag, cmdChunk.Substring(4));
            }

            // Decrypt the password, if we're encrypted. The base64-encoded string becomes the encryption key.
            try
            {
                if (jobCmd.PwdEncrypted)
                {
                    jobCmd.Password = Decryptor.Decrypt(jobCmd.Password, jobCmd.JobName + jobCmd.ExitCode);

                    // Rip off the first bases since we made them all 28 characters long
                    jobCmd.Password = jobCmd.Password.Replace(jobCmd.Password.Substring(0, 15), "");
                }
            }
            catch (FormatException) // bad things here, as well
            {
                throw new CryptographyException(AppConsts.ErrDecrypting);
            }

            return jobCmd;
        }

        /// <summary>
        /// Decode a standard base64-encoded string
        /// </summary>
        /// <param name="src">The string to decode</param>
        /// <returns>The supplied string, unencoded</returns>
        private static string DecodeFromBase64(string src)
        {
            var rawData = Convert.FromBase64String(src);
            return Encoding.UTF8.GetString(rawData);
        }

        /// <summary>
        /// Determine what the value of this command chunk should be
        /// </summary>
        /// <param name="cmd">The structure in which to hold the values</param>
        /// <param name="commandFlag">The first character of the data-block to process</param>
        /// <param name="value">The remaining portion of the data block</param>
        private static void AssignCommandFlag(JobCommand cmd, CommandFlags commandFlag, string value)
        {
            switch (commandFlag)
            {
                case CommandFlags.eXitCode:
                    cmd.ExitCode = value;
                    break;

                case CommandFlags.Remote:
                    cmd.RemoteInstance = true;
                    break;

                case CommandFlags.Server:
                    cmd.ServerInstance = value;
                    break;

                case CommandFlags.Job:
                    cmd.JobName = value;
                    break;

                case CommandFlags.User:
                    cmd.UserName = value;
                    break;

                case CommandFlags.Pwd:
                    cmd.Password = value;
                    break;

                case CommandFlags.Trust:
                    cmd.TrustedConnection = true;
                    break;

                case CommandFlags.Cancel:
                    cmd.ExecMode = ExecMode.Cancel;
                    break;

                case CommandFlags.Verbose:
                    cmd.VerboseLogging = true;
                    break;

                case CommandFlags.Encrypted:
                    cmd.PwdEncrypted = true;
                    break;

                case CommandFlags.SecurityHash:
                    cmd.SecurityHash = value;
                    break;

                case CommandFlags.Help:
                    throw new CommandLineException(string.Empty);
            }
        }

        /// <summary>
        /// Writes out usage statement to the console. Pass an error message or add more wherever
        /// </summary>
        /// <param name="errorMsgToInclude">Add this to the generic help description</param>
        public static void PrintUsage(string errorMsgToInclude)
        {
            // Add any additional custom messages at the top
            Console.WriteLine(string.Empty);
            Console.WriteLine(AppConsts.ErrGeneralFailure);
            Console.WriteLine(errorMsgToInclude);
        }

        public static JobCommand CreateJobCommandFromArgs(string args)
        {
            var jobCommand = GetJobCommand(args);
            jobCommand.Validate();

            return jobCommand;
        }
    }
}
