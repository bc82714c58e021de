using System;
using System.IO;
using System.Security.Cryptography;
using System.Data.SqlClient;

using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Util;
using MsSqlJobExec.Common.Enums;
using MsSqlJobExec.Common.Exceptions;

using MsSqlJobExec.Util;


namespace MsSqlJobExec
{
    /// <summary>
    /// Appliaction logic for MsSqlJobExec
    /// </summary>
    public static class AppLogic
    {
        #region Private Variables

        /// <summary>
        /// The API Wrapper object to execute against
        /// </summary>
        static IExecMsSqlJobCommand _iSqlJobApi;

        /// <summary>
        /// The JobCommand structure to populate and use for all MsSqlJobExec.exe processing
        /// </summary>
        static JobCommand _jobCommand;

        #endregion

        #region Public Methods
        /// <summary>
        /// Main application logic. Validates responses, which is done two ways. If it finds information 
        /// in the JobCommand structure containing error information, that error will be stored in the Message 
        /// field. Otherwise, if an exception is thrown, the error is communicated via the Exception. In failure cases, 
        /// the process will return a non-zero value to the caller so that the calling Agent can act accordingly.
        /// </summary>
        /// <param name="args">Command line arguments Base64 encoded single string expecting a complex string built by SQL Agent</param>
        /// <returns>Exit code, per AppConsts usage</returns>
        public static int Execute(string args)
        {
            try
            {
                JobTrace("Starting Job Creation");

                _jobCommand = CommandBuilder.CreateJobCommandFromArgs(args);

                JobTrace("Validating Security Tokens");

                ValidateSecurityToken(_jobCommand);

                JobTrace("Starting Job Signal Monitoring");

                ShutDownNotificationMonitor.Start(_jobCommand.ExitCode);

                JobTrace("Starting Job Execution");

                ExecuteInternal(_jobCommand);

                JobTrace("Finished Job Execution");

                // Job run but failed - Job Server cannot be called
                if (_jobCommand.JobInfo.LastRunResultValue == JobResult.Failed)
                    throw new JobFailedException(AppConsts.ErrInternalFailure);

            }
            catch (CommandLineException cle)
            {
                CommandBuilder.PrintUsage(cle.Message);
                return 2;
            }
            catch (Exception e) when (_jobCommand == null)
            {
                JobTrace("Error While Building Job Command: " + e.GetType().Name);

                CommandBuilder.PrintUsage(e.Message);
                return 2;
            }
            catch (CryptographyException ce)
            {
                JobTrace("Cryptography Error");

                return _jobCommand.LogError(ce.Message);
            }
            catch (CryptographicException ce)
            {
                JobTrace("Cryptographic Error: The command did not pass security checks and will not be allowed to execute.");

                return _jobCommand.LogError(ce.Message);
            }
            catch (FileNotFoundException fnfe)
            {
                JobTrace("File Not Found Error");

                return _jobCommand.LogError(fnfe.Message, AppConsts.ErrFileNotFound);
            }
            catch (InterfaceNotFoundException infe)
            {
                JobTrace("Interface Not Found Error");

                return _jobCommand.LogError(infe.Message);
            }
            catch (SqlException sqle)
            {
                JobTrace("SQL Server Error");

                return _jobCommand.LogError(SqlServerUtil.TranslateSqlException(sqle));
            }
            catch (UnableToRunJobException utre)
            {
                JobTrace("Unable To Run Job Error");

                return _jobCommand.LogError(utre.Message, AppConsts.ErrUnableToRun);
            }
            catch (JobNotFoundException jnfe)
            {
                JobTrace("Job Not Found Error");

                return _jobCommand.LogError(jnfe.Message);
            }
            catch (JobFailedException jfe)
            {
                JobTrace("Job Failed Error");

                return _jobCommand.LogError(jfe.Message);
            }
            catch (Exception e) // Circuit-breaker that catches anything that's missing
            {
                JobTrace("General Exception: " + e.GetType().Name);

                return _jobCommand.LogError(e.Message);
            }
            finally
            {
                JobTrace("Finished process");

                AppConsts.KeepRunning = false; // Shut down the background signal-monitor
            }

            return _jobCommand.LogSuccess(AppConsts.MsgCompleted);
        }

        private static void ValidateSecurityToken(JobCommand cmd)
        {
            if (string.IsNullOrEmpty(cmd.ExitCode))
                throw new CryptographicException("No -x code present. Command will not be allowed to execute!");

            if (string.IsNullOrEmpty(cmd.SecurityHash))
                throw new CryptographicException("No -z code present. Command will not be allowed to execute!");

            string msgToHash = cmd.JobName + cmd.ExitCode + cmd.JobName + "HASH_SALT_PLACEHOLDER";

            if (!Decryptor.HashCompare(cmd.SecurityHash, msgToHash))
                throw new CryptographicException("Security hash calculation failed.");
        }

        /// <summary>
        /// Stop the running operation and clean up
        /// </summary>
        public static void StopJob()
        {
            _iSqlJobApi.StopJobCommand();
        }

        #endregion

        #region Private Methods

        private static void ExecuteInternal(JobCommand jobCommand)
        {
            SqlServerUtil.ConnectAndGetVersion(jobCommand);
            _iSqlJobApi = AssemblyChooser.Load(jobCommand);
            _iSqlJobApi.ExecuteJobCommand(jobCommand);
        }

        // Writes trace info to the console if VerboseLogging is enabled. Callable BEFORE the JobCommand object exists.
        private static void JobTrace(string msg)
        {
            if (_jobCommand == null)
            {
                Console.WriteLine(msg);
            }
            else
            {
                if (_jobCommand.VerboseLogging)
                    Console.WriteLine(AppConsts.MsgHeader + msg);
            }
        }
        #endregion
    }
}
