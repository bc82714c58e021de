/*
 * Plain data holder for one SQL Server Agent job's properties and the state of its runs, filled
 * through its setters and read back in two ways: JobCommand turns LastRunResultValue into a result
 * code, and PrintJobInfo writes the other properties to the console as a two-column table. No
 * setter validates its input, and the class has no logic beyond printing. Unset fields keep their
 * type defaults: strings null, numbers zero, dates DateTime.MinValue, nullable numbers null, and
 * each enum its zero member (Unspecified, Unknown, Succeeded).
 */
namespace MsSqlJobExec.Common
{
    using System;
    using Enums;

    public sealed class JobInfo
    {
#region Fields
        /// <summary>
        /// Which job-control API supplied the data; defaults to Unspecified and is printed
        /// upper-cased, so Smo10 shows as SMO10.
        /// </summary>
        private SupportedApi _apiType;
        private string _category;
        /// <summary>
        /// Nullable so an absent category can be told apart from zero; a null value prints as empty
        /// text.
        /// </summary>
        private int? _categoryId;
        private byte? _categoryType;
        /// <summary>
        /// Plain int, so zero is shown both when no retry happened and when the value was never
        /// set.
        /// </summary>
        private int _currentRunRetryAttempt;
        /// <summary>
        /// Status text, held apart from the CurrentRunStatusId enum below; neither is derived from
        /// the other here, so both must be set for them to agree.
        /// </summary>
        private string _currentRunStatus;
        private string _currentRunStep;
        /// <summary>
        /// Date fields default to DateTime.MinValue and print in that form if never assigned.
        /// </summary>
        private DateTime _dateCreated;
        private DateTime _dateLastModified;
        private string _deleteLevel;
        private string _description;
        private string _emailLevel;
        private string _eventLogLevel;
        private Boolean _hasSchedule;
        private Boolean _hasServer;
        private Boolean _hasStep;
        private Boolean _isEnabled;
        private string _jobId;
        /// <summary>
        /// All steps kept as a single string and printed verbatim.
        /// </summary>
        private string _jobSteps;
        private string _jobType;
        private DateTime _lastRunDate;
        /// <summary>
        /// Descriptive text of the last outcome; PrintJobInfo shows this, not the numeric
        /// LastRunResultValue.
        /// </summary>
        private string _lastRunResultDesc;
        private string _name;
        private string _netSendLevel;
        private DateTime _nextRunDate;
        private int _nextRunScheduleId;
        private string _operatorToEmail;
        private string _operatorToNetSend;
        private string _operatorToPage;
        private string _originatingServer;
        private string _ownerLoginName;
        private string _pageLevel;
        private int _startStepId;
        private int _versionNumber;
        /// <summary>
        /// Enum counterpart of CurrentRunStatus, printed by member name, such as Executing.
        /// </summary>
        private JobStatus _currentRunStatusId;
        /// <summary>
        /// Defaults to Succeeded, zero, so an unassigned value makes JobCommand.LogSuccess return
        /// 0.
        /// </summary>
        private JobResult _lastRunResultValue;
#endregion

#region Public Properties
        public SupportedApi ApiType
        {
            get { return _apiType; }
            set { _apiType = value; }
        }

        public string Category
        {
            get { return _category; }
            set { _category = value; }
        }

        public Int32? CategoryId
        {
            get { return _categoryId; }
            set { _categoryId = value; }
        }

        public Byte? CategoryType
        {
            get { return _categoryType; }
            set { _categoryType = value; }
        }

        public Int32 CurrentRunRetryAttempt
        {
            get { return _currentRunRetryAttempt; }
            set { _currentRunRetryAttempt = value; }
        }

        public string CurrentRunStatus
        {
            get { return _currentRunStatus; }
            set { _currentRunStatus = value; }
        }

        public string CurrentRunStep
        {
            get { return _currentRunStep; }
            set { _currentRunStep = value; }
        }

        public DateTime DateCreated
        {
            get { return _dateCreated; }
            set { _dateCreated = value; }
        }

        public DateTime DateLastModified
        {
            get { return _dateLastModified; }
            set { _dateLastModified = value; }
        }

        public string DeleteLevel
        {
            get { return _deleteLevel; }
            set { _deleteLevel = value; }
        }

        public string Description
        {
            get { return _description; }
            set { _description = value; }
        }

        public string EmailLevel
        {
            get { return _emailLevel; }
            set { _emailLevel = value; }
        }

        public string EventLogLevel
        {
            get { return _eventLogLevel; }
            set { _eventLogLevel = value; }
        }

        public Boolean HasSchedule
        {
            get { return _hasSchedule; }
            set { _hasSchedule = value; }
        }

        public Boolean HasServer
        {
            get { return _hasServer; }
            set { _hasServer = value; }
        }

        public Boolean HasStep
        {
            get { return _hasStep; }
            set { _hasStep = value; }
        }

        public Boolean IsEnabled
        {
            get { return _isEnabled; }
            set { _isEnabled = value; }
        }

        public string JobId
        {
            get { return _jobId; }
            set { _jobId = value; }
        }

        public string JobSteps
        {
            get { return _jobSteps; }
            set { _jobSteps = value; }
        }

        public string JobType
        {
            get { return _jobType; }
            set { _jobType = value; }
        }

        public DateTime LastRunDate
        {
            get { return _lastRunDate; }
            set { _lastRunDate = value; }
        }

        public string LastRunResultDesc
        {
            get { return _lastRunResultDesc; }
            set { _lastRunResultDesc = value; }
        }

        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        public string NetSendLevel
        {
            get { return _netSendLevel; }
            set { _netSendLevel = value; }
        }

        public DateTime NextRunDate
        {
            get { return _nextRunDate; }
            set { _nextRunDate = value; }
        }

        public Int32 NextRunScheduleId
        {
            get { return _nextRunScheduleId; }
            set { _nextRunScheduleId = value; }
        }

        public string OperatorToEmail
        {
            get { return _operatorToEmail; }
            set { _operatorToEmail = value; }
        }

        public string OperatorToNetSend
        {
            get { return _operatorToNetSend; }
            set { _operatorToNetSend = value; }
        }

        public string OperatorToPage
        {
            get { return _operatorToPage; }
            set { _operatorToPage = value; }
        }

        public string OriginatingServer
        {
            get { return _originatingServer; }
            set { _originatingServer = value; }
        }

        public string OwnerLoginName
        {
            get { return _ownerLoginName; }
            set { _ownerLoginName = value; }
        }

        public string PageLevel
        {
            get { return _pageLevel; }
            set { _pageLevel = value; }
        }

        public Int32 StartStepId
        {
            get { return _startStepId; }
            set { _startStepId = value; }
        }

        public Int32 VersionNumber
        {
            get { return _versionNumber; }
            set { _versionNumber = value; }
        }

        public JobStatus CurrentRunStatusId
        {
            get { return _currentRunStatusId; }
            set { _currentRunStatusId = value; }
        }

        /// <summary>
        /// Not part of the printed table; its integer value is LogSuccess's return code, so
        /// InProgress returns 10 and Unknown 30.
        /// </summary>
        public JobResult LastRunResultValue
        {
            get { return _lastRunResultValue; }
            set { _lastRunResultValue = value; }
        }
#endregion

#region Public Methods
        /// <summary>
        /// Writes a fixed header and one line per property to standard output; labels are padded
        /// with spaces so values start in one column under the VALUE heading. String concatenation
        /// turns null strings and null nullable numbers into empty text, booleans into True or
        /// False, and dates into the current culture's default format.
        /// </summary>
        public void PrintJobInfo()
        {
            Console.WriteLine(@"-----------------------------------------------------------");
            Console.WriteLine(@"JOB PROPERTY:              VALUE");
            // The first dash run plus its two trailing spaces spans the label column.
            Console.WriteLine(@"-------------------------  --------------------------------");
            Console.WriteLine(@"Job Name:                  " + Name);
            Console.WriteLine(@"Last Run Date:             " + LastRunDate);
            Console.WriteLine(@"Last Run Outcome:          " + LastRunResultDesc);
            Console.WriteLine(@"Job ID:                    " + JobId);
            Console.WriteLine(@"Description:               " + Description);
            Console.WriteLine(@"Category:                  " + Category);
            Console.WriteLine(@"Job Type:                  " + JobType);
            Console.WriteLine(@"Owner Login Name:          " + OwnerLoginName);
            Console.WriteLine(@"Job Revision Number:       " + VersionNumber);
            Console.WriteLine(@"Originating Server:        " + OriginatingServer);
            // Enum name upper-cased for display: Dmo becomes DMO and Unspecified becomes
            // UNSPECIFIED.
            Console.WriteLine(@"SQL Job API Type:          " + ApiType.ToString().ToUpper());
            Console.WriteLine(@"Is Enabled:                " + IsEnabled);
            Console.WriteLine(@"Date Created:              " + DateCreated);
            Console.WriteLine(@"Date Last Modified:        " + DateLastModified);
            // A null value leaves nothing after the label.
            Console.WriteLine(@"Category ID:               " + CategoryId);
            Console.WriteLine(@"Category Type:             " + CategoryType);
            Console.WriteLine(@"Current Run Retry Attempt: " + CurrentRunRetryAttempt);
            Console.WriteLine(@"Current Run Status:        " + CurrentRunStatus);
            // Prints the enum member name, such as WaitingForStepToFinish; a value outside the
            // enum prints as its number.
            Console.WriteLine(@"Current Run Status ID:     " + CurrentRunStatusId);
            Console.WriteLine(@"Current Run Step:          " + CurrentRunStep);
            Console.WriteLine(@"Delete Level:              " + DeleteLevel);
            Console.WriteLine(@"Email Level:               " + EmailLevel);
            Console.WriteLine(@"Event Log Level:           " + EventLogLevel);
            Console.WriteLine(@"NetSend Level:             " + NetSendLevel);
            Console.WriteLine(@"Page Level:                " + PageLevel);
            Console.WriteLine(@"Has Schedule:              " + HasSchedule);
            Console.WriteLine(@"Has Server:                " + HasServer);
            Console.WriteLine(@"Has Step:                  " + HasStep);
            Console.WriteLine(@"Start Step ID:             " + StartStepId);
            // Printed verbatim; line breaks inside the string break the column layout.
            Console.WriteLine(@"Job Steps:                 " + JobSteps);
            // An unset date prints as the minimum DateTime.
            Console.WriteLine(@"Next Run Date:             " + NextRunDate);
            Console.WriteLine(@"Next Run Schedule ID:      " + NextRunScheduleId);
            Console.WriteLine(@"Operator To Email:         " + OperatorToEmail);
            Console.WriteLine(@"Operator To Net Send:      " + OperatorToNetSend);
            Console.WriteLine(@"Operator To Page:          " + OperatorToPage);
        }
#endregion
    }
}
