/*
 * Central store of the shared text, numbers and helpers used across the job runner: SQL Server
 * major version numbers, the msdb catalog and version query used to open a connection, per-version
 * assembly file names, interval values, a process-wide run flag, and the user-facing messages and
 * format strings. Almost every member is a read-only static property that rebuilds its value on
 * each get, so the KeepRunning flag is the only shared state. Several messages start with Lf so
 * they begin on a new line when appended to other output, and CamelSplit is the only method.
 */
namespace MsSqlJobExec.Common
{
    using System;
    using System.Text.RegularExpressions;

    public static class AppConsts
    {
        /// <summary>
        /// Major version numbers, matching the first dot-separated part of the product version
        /// string; a reply of 13.0.5026.0 yields 13, equal to SqlServer2016RealVersion.
        /// </summary>
        public const int SqlServer2000RealVersion = 8;
        public const int SqlServer2005RealVersion = 9;
        public const int SqlServer2008RealVersion = 10;
        public const int SqlServer2012RealVersion = 11;
        public const int SqlServer2014RealVersion = 12;
        public const int SqlServer2016RealVersion = 13;
        public const int SqlServer2017RealVersion = 14;

        /// <summary>
        /// Backing field for KeepRunning; it starts true and changes only when some code assigns
        /// the property, and being static it is a single value for the whole process.
        /// </summary>
        private static bool _keepRunning = true;

        public static bool KeepRunning
        {
            get { return _keepRunning; }
            set { _keepRunning = value; }
        }

        public static string InitialCatalog
        {
            // Connections open in msdb, the system database where SQL Server Agent keeps its job
            // definitions and history.
            get { return "msdb"; }
        }

        public static string VersionQuery
        {
            // Returns a single scalar such as 13.0.5026.0; SqlServerUtil splits it on
            // VersionNumberDelimiter and parses the first part.
            get { return "SELECT SERVERPROPERTY('productversion')"; }
        }

        /// <summary>
        /// Assembly file names, one per supported server generation, each returned as a fixed
        /// literal.
        /// </summary>
        public static string SmoDllName14
        {
            get { return "MsSqlJobExec.Smo14.DLL"; }
        }

        public static string SmoDllName13
        {
            get { return "MsSqlJobExec.Smo13.DLL"; }
        }

        public static string SmoDllName12
        {
            get { return "MsSqlJobExec.Smo.DLL"; }
        }

        public static string SmoDllName11
        {
            get { return "MsSqlJobExec.Smo11.DLL"; }
        }

        public static string SmoDllName10
        {
            get { return "MsSqlJobExec.Smo10.DLL"; }  // SQL Server 2008
        }

        public static string SmoDllName09
        {
            get { return "MsSqlJobExec.Smo9.DLL"; }  // SQL Server 2005
        }

        public static string DmoDllName
        {
            get { return "MsSqlJobExec.Dmo.DLL"; }  // SQL Server 2000
        }

        /// <summary>
        /// Interval values are plain integers with no unit attached in this class.
        /// </summary>
        public static int JobRunPollingInterval
        {
            get { return 250; }
        }

        public static int JobRunRecoveryInterval
        {
            get { return 1000; }
        }

        public static string ErrJobInfoNull
        {
            get
            {
                // Starts with a line break so the message sits on its own line when appended after
                // other output.
                string retVal = Lf;
                retVal += "Detailed job information is not available.";
                return retVal;
            }
        }

        public static string ErrFileNotFound
        {
            get
            {
                string retVal = Lf;
                retVal += "A library that this program requires was not found." + Lf;
                retVal += "You may be missing Interop.SQLDMO.dll or ";
                retVal += "Microsoft.SqlServer.DTSRuntimeWrap.dll from the runtime folder." + Lf;
                retVal += "It may be necessary to reinstall the application.";
                return retVal;
            }
        }

        public static string ErrUnableToRun
        {
            get
            {
                string retVal = Lf;
                retVal += "The specified SQL Server instance may have no ";
                retVal += "jobs defined or the user does not have permission ";
                retVal += "to start jobs.";
                return retVal;
            }
        }

        public static string ErrSqlConnection
        {
            // Ends with a line break as well as starting with one, because TranslateSqlException
            // appends the server's own error text straight after it.
            get { return Lf + "A serious SQL Server connection error occurred: " + Lf; }
        }

        public static string MsgCompleted
        {
            get { return "Command completed successfully."; }
        }

        public static string ErrDecrypting
        {
            get { return "Encryption algorithm misalignment or attempt to decrypt plain password."; }
        }

        public static string Lf
        {
            get { return Environment.NewLine; }
        }

        public static string Lf2
        {
            get { return Lf + Lf; }
        }

        public static string DefaultInstanceName
        {
            get { return "."; }
        }

        /// <summary>
        /// Local named-instance prefix: DefaultInstanceName is the dot that SQL Server clients read
        /// as the local machine, so appending an instance name gives a form like .\SQLEXPRESS.
        /// </summary>
        public static string InstanceNamePrefix
        {
            get { return DefaultInstanceName + @"\"; }
        }

        public static string[] SplitChars
        {
            // A new array is built on every get, so a caller changing its contents cannot affect
            // later callers.
            get { return new[] {"\n"}; }
        }

        public static string ErrInternalFailure
        {
            get
            {
                return
                    "Job failed during execution within SQL Server. " +
                    "Please check the SQL Server's logs, the SQL Job history " +
                    "and the Windows System Event Viewer " +
                    "for specific error information.";
            }
        }

        public static string ErrNoSuchApi
        {
            get { return "No such API supported: "; }
        }

        public static string PwdRegex
        {
            // Matches -p, one whitespace character, the following run of non-whitespace, then a
            // whitespace character or the end of the text. Tracing -u sa -p abc -v: the match is
            // '-p abc ' including its trailing space, and PwdReplace swaps it for '-p ****** ',
            // giving -u sa -p ****** -v.
            get { return @"-p\s\S*(\s|$)"; }
        }

        public static string PwdReplace
        {
            // Ends in a space to stand in for the whitespace the pattern consumes after the
            // password.
            get { return "-p ****** "; }
        }

        public static string MsgHeader
        {
            get { return "MS SQL EXEC: "; }
        }

        public static string ErrInterfaceNotFound
        {
            get { return "Could not find IExecMsSqlJobCommand interface."; }
        }

        public static string ErrJobNotFound
        {
            // Format string; JobNotFoundException fills {0} with the job name.
            get { return "Job {0} not found."; }
        }

        public static string ErrMissingJobName
        {
            get
            {
                return "Job name must be specified!";
            }
        }

        public static string ErrMissingAuthentication
        {
            get
            {
                return "Authentication must be specified!";
            }
        }

        public static string ErrMixedAuthMethods
        {
            get
            {
                return "Trusted and SQL authentication are mutually exclusive! Please specify one or the other.";
            }
        }

        public static string ErrMissingUserInformation
        {
            get
            {
                return "Missing User Name!";
            }
        }

        public static string ErrMissingServerInstanceName
        {
            get
            {
                return "Missing server instance name!";
            }
        }

        public static string MsgSuccess
        {
            get
            {
                return "successful";
            }
        }

        public static string MsgFailed
        {
            get
            {
                return "unsuccessful";
            }
        }

        public static string MsgCommandResultBase
        {
            // Filled by JobCommand with a verb, the job name and a result word; MsgStart, Nightly
            // and MsgSuccess give 'Command to execute job Nightly successful'.
            get { return "Command to {0} job {1} {2}"; }
        }

        public static string MsgStart
        {
            get
            {
                return "execute";
            }
        }

        public static string MsgStop
        {
            get
            {
                return "cancel";
            }
        }

        public static string ErrNoJobsFound
        {
            get { return "No jobs found."; }
        }

        public static string ErrUnknownJobOutcome
        {
            get { return "Unknown job outcome returned."; }
        }

        public static string ErrUnknownJobExecutionStatus
        {
            get { return "Unknown execution status returned."; }
        }

        public static string ErrNoSuchExecutionMode
        {
            get { return "No such execution mode supported."; }
        }

        public static string ErrJobNotRunning
        {
            get
            {
                return
                    "The job may not have been running when a Cancel was issued, " +
                    "or the SQL Agent may not have been running when a request for a job Start was received.";
            }
        }

        public static int ShutdownPollingInterval
        {
            get { return 100; }
        }

        public static string JobStepInfoFormat
        {
            // Four placeholders: the step number, then three step values in order, the last
            // labelled as the type.
            get { return "    Step # {0}: {1} {2} Type: {3}"; }
        }

        public static char VersionNumberDelimiter
        {
            // Separator for the product version string; only the part before the first dot is
            // parsed.
            get { return '.'; }
        }

        public static string ErrGeneralFailure
        {
            get { return "MsSqlJobExec could not run because an error occurred: "; }
        }

        public static string Keypad
        {
            get { return "ZzYyXxWwVvUuTtSs"; }
        }

        public static string CommandLineArgsHeader
        {
            get { return "Command line arguments:    "; }
        }

        /// <summary>
        /// Inserts a space before each capital letter A to Z and trims the ends, so JobNotFound
        /// becomes Job Not Found; consecutive capitals are split one by one, so SQLJob becomes S Q
        /// L Job. A null input makes Regex.Replace throw.
        /// </summary>
        public static string CamelSplit(string camelCasedWord)
        {
            return Regex.Replace(camelCasedWord, "[A-Z]", " $0").Trim();
        }
    }
}
