/*
 * Holds one request to start or cancel a SQL Server Agent job, together with its connection
 * settings, and reports the outcome on the console. The properties are plain settable values;
 * Validate rejects missing names and inconsistent authentication, and LogSuccess or LogError
 * report the attempt and return an integer result code. Both logging paths share the same tail: a
 * standard summary line, then, if VerboseLogging is on, the original arguments with the password
 * masked and the JobInfo details. LogSuccess reads JobInfo for its return value, so JobInfo must
 * be set before it is called.
 */
namespace MsSqlJobExec.Common
{
    using System;
    using System.Text.RegularExpressions;
    using Enums;
    using Exceptions;
    using Util;

    public class JobCommand
    {
#region Fields
        /// <summary>
        /// Raw argument text, kept only for verbose output, where the password is masked before
        /// printing.
        /// </summary>
        private string _originalCommandArguments;
        private int _sqlServerVersion;
        /// <summary>
        /// Defaults to Run, so a command starts a job unless cancellation is requested.
        /// </summary>
        private ExecMode _execMode = ExecMode.Run;
        private string _serverInstance;
        private string _jobName;
        private bool _trustedConnection;
        private string _userName;
        private string _password;
        private bool _verboseLogging;
        private bool _pwdEncrypted;
        private bool _remoteInstance;
        /// <summary>
        /// Job details; LogSuccess reads its result value and verbose logging prints it.
        /// </summary>
        private JobInfo _jobInfo;
        private string _exitCode;
        private string _securityHash;
#endregion

#region Public Properties
        public string OriginalCommandArguments
        {
            get { return _originalCommandArguments; }
            set { _originalCommandArguments = value; }
        }

        /// <summary>
        /// Masks the value after -p using AppConsts.PwdRegex; OriginalCommandArguments must be
        /// non-null here, because Regex.Replace throws on null input.
        /// </summary>
        private string GetDisguisedCommandArguments()
        {
            return Regex.Replace(_originalCommandArguments, AppConsts.PwdRegex, AppConsts.PwdReplace);
        }

        public int SqlServerVersion
        {
            get { return _sqlServerVersion; }
            set { _sqlServerVersion = value; }
        }

        public string ServerInstance
        {
            get { return _serverInstance; }
            set { _serverInstance = value; }
        }

        public string JobName
        {
            get { return _jobName; }
            set { _jobName = value; }
        }

        public bool TrustedConnection
        {
            get { return _trustedConnection; }
            set { _trustedConnection = value; }
        }

        public string UserName
        {
            get { return _userName; }
            set { _userName = value; }
        }

        public string Password
        {
            get { return _password; }
            set { _password = value; }
        }

        public ExecMode ExecMode
        {
            get { return _execMode; }
            set { _execMode = value; }
        }

        public bool VerboseLogging
        {
            get { return _verboseLogging; }
            set { _verboseLogging = value; }
        }

        public bool PwdEncrypted
        {
            get { return _pwdEncrypted; }
            set { _pwdEncrypted = value; }
        }

        public bool RemoteInstance
        {
            get { return _remoteInstance; }
            set { _remoteInstance = value; }
        }

        public JobInfo JobInfo
        {
            get { return _jobInfo; }
            set { _jobInfo = value; }
        }

        public string ExitCode
        {
            get { return _exitCode; }
            set { _exitCode = value; }
        }

        public string SecurityHash
        {
            get { return _securityHash; }
            set { _securityHash = value; }
        }
#endregion

#region Public Methods
        /// <summary>
        /// Checks run in order and the first failure throws CommandLineException: job name, then a
        /// user name for SQL logins, then mixing trusted with a user or password, then the server
        /// name for remote instances. A trusted connection with user name sa fails with
        /// ErrMixedAuthMethods; a password without a user name fails at the second check with
        /// ErrMissingAuthentication.
        /// </summary>
        public void Validate()
        {
            if (string.IsNullOrEmpty(_jobName))
                throw new CommandLineException(AppConsts.ErrMissingJobName);
            
            if (!_trustedConnection && string.IsNullOrEmpty(_userName))
                throw new CommandLineException(AppConsts.ErrMissingAuthentication);
            
            if (_trustedConnection && (!string.IsNullOrEmpty(_userName) || !string.IsNullOrEmpty(_password)))
                throw new CommandLineException(AppConsts.ErrMixedAuthMethods);
            
            if (!_trustedConnection && string.IsNullOrEmpty(_userName) && string.IsNullOrEmpty(_password))
                throw new CommandLineException(AppConsts.ErrMissingUserInformation);
            
            // A local run may leave the server empty, since the connection string then falls back
            // to the default instance.
            if (_remoteInstance && string.IsNullOrEmpty(_serverInstance))
                throw new CommandLineException(AppConsts.ErrMissingServerInstanceName);
        }

        /// <summary>
        /// Prints the caller's message, the summary and any verbose detail, then returns the job's
        /// last result as an int: Succeeded gives 0 and Cancelled 1. JobInfo must be non-null, or
        /// the final read throws.
        /// </summary>
        public int LogSuccess(string msg)
        {
            Console.WriteLine(msg);
            ManageStandardLogging(AppConsts.MsgSuccess);
            ManageVerboseLogging();
            return (int)_jobInfo.LastRunResultValue;
        }

        /// <summary>
        /// Prints 'Command to &lt;verb&gt; job &lt;name&gt; &lt;adj&gt;', the verb chosen from
        /// ExecMode; any exception inside the try is caught and a fixed fallback line is printed
        /// instead.
        /// </summary>
        private void ManageStandardLogging(string adj)
        {
            string msgCommandResult = AppConsts.MsgCommandResultBase;
            try
            {
                Console.WriteLine(String.Format(msgCommandResult, _execMode == ExecMode.Run ? AppConsts.MsgStart : AppConsts.MsgStop, _jobName, adj));
            }
            catch (Exception)
            {
                Console.WriteLine("Failed to initiate job.");
            }
        }

        /// <summary>
        /// Always returns the Failed code, 2. A null or empty message returns at once and prints
        /// nothing, not even the summary; otherwise the message is stripped of driver prefixes
        /// before printing.
        /// </summary>
        public int LogError(string errMsg)
        {
            if (string.IsNullOrEmpty(errMsg))
                return (int) JobResult.Failed;

            Console.WriteLine(ErrorCleanser.Cleanse(errMsg));
            ManageStandardLogging(AppConsts.MsgFailed);
            ManageVerboseLogging();
            return (int)JobResult.Failed;
        }

        /// <summary>
        /// Prints the extra message first, then runs the single-argument path, which prints nothing
        /// more when errMsg is empty.
        /// </summary>
        public int LogError(string errMsg, string additionalMsg)
        {
            Console.WriteLine(additionalMsg);
            return LogError(errMsg);
        }

        /// <summary>
        /// Does nothing unless VerboseLogging is on; a missing JobInfo prints ErrJobInfoNull
        /// instead of the details.
        /// </summary>
        private void ManageVerboseLogging()
        {
            if (!VerboseLogging)
                return;
            Console.WriteLine(AppConsts.CommandLineArgsHeader + Environment.NewLine + GetDisguisedCommandArguments());
            if (_jobInfo != null)
                _jobInfo.PrintJobInfo();
            else
                Console.WriteLine(AppConsts.ErrJobInfoNull);
        }
#endregion
    }
}
