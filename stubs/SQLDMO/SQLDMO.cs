// Stand-in for SQL-DMO (the SQL Server 2000 Distributed Management Objects COM library, Interop.SQLDMO):
// only the members 027_MsSqlJobExecDmo calls. The COM server is not here, so Connect fails as SQL-DMO
// does when it cannot reach a server.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace SQLDMO
{
    public enum SQLDMO_JOBEXECUTION_STATUS
    {
        SQLDMOJobExecution_Unknown = 0,
        SQLDMOJobExecution_Executing = 1,
        SQLDMOJobExecution_WaitingForWorkerThread = 2,
        SQLDMOJobExecution_BetweenRetries = 3,
        SQLDMOJobExecution_Idle = 4,
        SQLDMOJobExecution_Suspended = 5,
        SQLDMOJobExecution_WaitingForStepToFinish = 6,
        SQLDMOJobExecution_PerformingCompletionActions = 7
    }

    public enum SQLDMO_JOBOUTCOME_TYPE
    {
        SQLDMOJobOutcome_Failed = 0,
        SQLDMOJobOutcome_Succeeded = 1,
        SQLDMOJobOutcome_Cancelled = 3,
        SQLDMOJobOutcome_InProgress = 4,
        SQLDMOJobOutcome_Unknown = 5
    }

    public enum SQLDMO_COMPLETION_TYPE
    {
        SQLDMOComp_None = 0,
        SQLDMOComp_Success = 1,
        SQLDMOComp_Failure = 2,
        SQLDMOComp_Always = 3
    }

    public enum SQLDMO_JOB_TYPE
    {
        SQLDMOJob_Unknown = 0,
        SQLDMOJob_Local = 1,
        SQLDMOJob_MultiServer = 2
    }

    public interface _SQLServer
    {
        bool LoginSecure { get; set; }
        JobServer JobServer { get; }
        void Connect(object ServerName, object Login, object Password);
    }

    public class SQLServerClass : _SQLServer
    {
        private readonly JobServer _jobServer = new JobServer();

        public bool LoginSecure { get; set; }

        public JobServer JobServer
        {
            get { return _jobServer; }
        }

        public void Connect(object ServerName, object Login, object Password)
        {
            throw new COMException("[SQL-DMO]SQL Server " + ServerName + " does not exist or access denied: SQL-DMO is not available here.", unchecked((int)0x80004005));
        }
    }

    public class JobServer
    {
        private readonly Jobs _jobs = new Jobs();

        public Jobs Jobs
        {
            get { return _jobs; }
        }
    }

    public class Jobs : IEnumerable
    {
        /// <summary>
        /// The list never gets an item in this stub, so Jobs is always empty and Count is 0; in
        /// SQL-DMO the collection holds the jobs defined on the connected server.
        /// </summary>
        private readonly List<Job> _items = new List<Job>();

        public int Count
        {
            get { return _items.Count; }
        }

        public IEnumerator GetEnumerator()
        {
            return _items.GetEnumerator();
        }
    }

    public class Job
    {
        public string Name { get; set; }
        public string Category { get; set; }
        public string JobID { get; set; }
        public string Owner { get; set; }
        public string OriginatingServer { get; set; }
        public string OperatorToEmail { get; set; }
        public string OperatorToNetSend { get; set; }
        public string OperatorToPage { get; set; }
        public string CurrentRunStep { get; set; }
        public string DateCreated { get; set; }
        public string DateLastModified { get; set; }
        public bool Enabled { get; set; }
        public bool HasSchedule { get; set; }
        public bool HasServer { get; set; }
        public bool HasStep { get; set; }
        public int CurrentRunRetryAttempt { get; set; }
        public int LastRunDate { get; set; }
        public int LastRunTime { get; set; }
        public int NextRunDate { get; set; }
        public int NextRunTime { get; set; }
        public int NextRunScheduleID { get; set; }
        public int StartStepID { get; set; }
        public int VersionNumber { get; set; }
        public SQLDMO_JOBEXECUTION_STATUS CurrentRunStatus { get; set; }
        public SQLDMO_JOBOUTCOME_TYPE LastRunOutcome { get; set; }
        public SQLDMO_COMPLETION_TYPE DeleteLevel { get; set; }
        public SQLDMO_COMPLETION_TYPE EmailLevel { get; set; }
        public SQLDMO_COMPLETION_TYPE EventlogLevel { get; set; }
        public SQLDMO_COMPLETION_TYPE NetSendLevel { get; set; }
        public SQLDMO_COMPLETION_TYPE PageLevel { get; set; }
        public SQLDMO_JOB_TYPE Type { get; set; }

        public void Start(object StepName)
        {
            // Only this object's status changes in this stub; in SQL-DMO, Start asks SQL Server
            // Agent on the server to run the job.
            CurrentRunStatus = SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Executing;
        }

        public void Stop()
        {
            CurrentRunStatus = SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Idle;
        }

        /// <summary>
        /// Empty in this stub; in SQL-DMO, Refresh reloads the job's properties from the server.
        /// </summary>
        public void Refresh()
        {
        }
    }
}
