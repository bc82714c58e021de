/*
 * Runs or cancels a SQL Server Agent job through SMO and fills the command's JobInfo with the
 * job's state before and after the action. ExecuteJobCommand stores the command in static state
 * and calls RunJob, which connects, finds the job by name, takes a snapshot, then starts the job
 * and polls until its last-run date changes, or stops it, and takes a second snapshot. SMO failure
 * exceptions are flattened into a JobFailedException that carries every nested message.
 * StopJobCommand relies on the command and job that an earlier ExecuteJobCommand call saved. It
 * stops that job over a new connection. Because these fields are static, all instances share one
 * current command and job.
 */
using System;
using Microsoft.Data.SqlClient;
using System.Text;
using Microsoft.SqlServer.Management.Common;
using Microsoft.SqlServer.Management.Smo;
using Microsoft.SqlServer.Management.Smo.Agent;
using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Enums;
using MsSqlJobExec.Common.Exceptions;
using MsSqlJobExec.Common.Util;

namespace MsSqlJobExec.Smo9
{
    /// <summary>
    /// This class is the SQL SMO 9.0 for the MsSqlJobExec.
    /// </summary>
    public class MsSqlJobExecSmoImpl9 : IExecMsSqlJobCommand
    {
        private static readonly String Lf = Environment.NewLine;
        /// <summary>
        /// Set at the start of each ExecuteJobCommand call and read by StopJobCommand and JobTrace;
        /// while it is null, JobTrace prints every message without checking verbosity.
        /// </summary>
        private static JobCommand _myJobCommand;
        /// <summary>
        /// Set by RunJob once the job lookup succeeds, so it can still hold a job from an earlier
        /// command; StopJobCommand does nothing while it is null.
        /// </summary>
        private static Job _smoJob;

		/// <summary>
		/// public method to the SMO 9.0 API to execute a job.
		/// </summary>
		/// <param name="jobCommand"></param>
        public void ExecuteJobCommand(JobCommand jobCommand)
        {
            // Stored before RunJob so StopJobCommand and JobTrace can see the command even when
            // RunJob fails.
            _myJobCommand = jobCommand;
            try
            {
                RunJob(jobCommand);
            }
            catch (FailedOperationException foe)
            {
                // Joins the outer message and each inner message, one per line; a chain of five
                // exceptions gives five lines. Only the stack trace of the outermost exception is
                // written to the console.
                Exception ex = foe;
                String emsg = ex.Message;
                Console.WriteLine(Lf + "MS SQL EXEC Error ---" + Lf + "{0}", ex.StackTrace);
                while (ex.InnerException != null)
                {
                    emsg += Lf + ex.InnerException.Message;
                    ex = ex.InnerException;
                };
                // Only this handler adds the job-not-running note; other exception types, such as
                // JobNotFoundException or ProgrammingException, pass through unwrapped.
                emsg += Lf + AppConsts.ErrJobNotRunning;
                throw new JobFailedException(emsg);
            }
            catch (ExecutionFailureException efe)
            {
                // Same flattening as above, but without the job-not-running note.
                Exception ex = efe;
                String emsg = ex.Message;
                Console.WriteLine(Lf + "MS SQL EXEC Error ---" + Lf + "{0}", ex.StackTrace);
                while (ex.InnerException != null)
                {
                    emsg += Lf + ex.InnerException.Message;
                    ex = ex.InnerException;
                };
                throw new JobFailedException(emsg);
            }

        }
		/// <summary>
		/// public method to the SMO 9.0 API to stop a job.
		/// </summary>
        public void StopJobCommand()
        {
            if (_smoJob == null) return;

            // Checked on the job object kept from RunJob. The job is then looked up again over a
            // new connection, and its status is rechecked before Stop is called.
            if (_smoJob.CurrentRunStatus != JobExecutionStatus.Executing) return;

            String connectionString = SqlServerUtil.GetConnectionString(_myJobCommand);
            using (SqlConnection cn = new SqlConnection(connectionString))
            {
                ServerConnection svrCon = new ServerConnection(cn);
                Server server = new Server(svrCon);

                Job job = server.JobServer.Jobs[_myJobCommand.JobName];
                if (job == null) throw new JobNotFoundException(_myJobCommand.JobName);

                // Any failure from Stop is swallowed, so this method returns normally even if the
                // job is still running.
                try
                {
                    if (job.CurrentRunStatus == JobExecutionStatus.Executing) job.Stop();
                }
                catch (Exception)
                {
                }
            }
        }

		/// <summary>
		/// worker method to the SMO 9.0 API to run a job.
		/// </summary>
		/// <param name="jc"></param>
        private static void RunJob(JobCommand jc)
        {

			String connectionString = SqlServerUtil.GetConnectionString(jc);
			// The printed string is built with the second argument false, while the string used to
			// connect comes from the one-argument overload.
			Console.WriteLine(Lf + "Connection String = " + SqlServerUtil.GetConnectionString(jc, false));
			using (SqlConnection cn = new SqlConnection(connectionString))
			{
				ServerConnection svrCon = new ServerConnection(cn);
				Server server = new Server(svrCon);

				// The Jobs indexer returns null for an unknown name, which is turned into
				// JobNotFoundException before JobInfo is replaced, so jc.JobInfo keeps its earlier
				// value in that case.
				_smoJob = server.JobServer.Jobs[jc.JobName];
				if (_smoJob == null) throw new JobNotFoundException(jc.JobName);

				// A fresh JobInfo for each run; both snapshots write into it, and the second
				// overwrites the first wherever its reads succeed.
				jc.JobInfo = new JobInfo();

				Console.WriteLine(Lf + "Updating initial job information.");
				UpdateJobInfoObject(_smoJob, jc.JobInfo);

				// Run blocks until the job finishes or KeepRunning turns false. Cancel only calls
				// Stop and does not wait, so the completion snapshot may still show the job
				// executing.
				if (jc.ExecMode == ExecMode.Run)
				{
					Console.WriteLine(Lf + "Running job.");
					Run(_smoJob);
				}
				else if (jc.ExecMode == ExecMode.Cancel)
				{
					Console.WriteLine(Lf + "Stopping job.");
					_smoJob.Stop();
				}
				else throw new ProgrammingException(AppConsts.ErrNoSuchExecutionMode);
				Console.WriteLine(Lf + "Updating job completion information.");
				UpdateJobInfoObject(_smoJob, jc.JobInfo);
			}

        }
		/// <summary>
		/// update the __updateable__ job-info.
		/// </summary>
		/// <param name="job"></param>
		/// <param name="ji"></param>
        private static void UpdateJobRequiredInfo(Job job, JobInfo ji)
        {
            // Any exception here, including ProgrammingException from GetLastOutcomeStatus on an
            // unmapped outcome, goes to the retry loop in UpdateJobInfoObject.
            ji.IsEnabled = job.IsEnabled;
            ji.JobId = job.JobID.ToString();
            ji.JobSteps = FormatJobSteps(job.JobSteps);
            ji.JobType = job.JobType.ToString();
            ji.LastRunDate = job.LastRunDate;
            ji.LastRunResultDesc = job.LastRunOutcome.ToString();
            ji.LastRunResultValue = GetLastOutcomeStatus(job.LastRunOutcome);
            ji.Name = job.Name;
        }

		/// <summary>
		/// update all updateable job-info fields.
		/// </summary>
		/// <param name="job"></param>
		/// <param name="ji"></param>
        private static void UpdateJobInfoObject(Job job, JobInfo ji)
        {
            // Set before the retry loop, so it holds even when every attempt fails.
            ji.ApiType = SupportedApi.Smo09;
            bool updated = false;
            int loopcnt = 0;
            // Allows up to six attempts with a polling-interval sleep after each failure. Attempt
            // six fails, sleeps, sees loopcnt == 6 and rethrows the exception, which propagates
            // out of RunJob.
            while (!updated)
            {
                try
                {
                    loopcnt++;
                    UpdateJobRequiredInfo(job, ji);
                    updated = true;
                }
                catch (Exception ex)
                {
                    Console.WriteLine(Lf+"Attempting to retry UpdateJobRequiredInfo.");
                    System.Threading.Thread.Sleep(AppConsts.JobRunPollingInterval);
                    if (loopcnt == 6)
                    {
                        Console.WriteLine(Lf+"Failed to UpdateJobRequiredInfo.");
                        throw ex;
                    }
                }
            }

            // these fields are somewhat arbitrary -- or even NPE. Try to cache this data if
            // one of them faults...

            try
            {
                // Each optional field is read in its own try, so a failing property leaves only
                // that field unchanged, either at its first-snapshot value or at its default, and
                // the later fields are still filled.
                ji.Category = job.Category;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update Category information.");
            }
            try
            {
                ji.CategoryId = job.CategoryID;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update Category ID information.");
            }
            try
            {
                ji.CategoryType = job.CategoryType;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update Category type information.");
            }
            try
            {
                ji.CurrentRunRetryAttempt = job.CurrentRunRetryAttempt;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update CurrentRunRetryAttempt information.");
            }
            try
            {
                ji.CurrentRunStatus = job.CurrentRunStatus.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update CurrentRunStatus information.");
            }
            try
            {
                // GetCurrentJobStatus throws for an unmapped status and is caught here. The log
                // line matches the one for CurrentRunStatus, so the console does not show which of
                // the two reads failed.
                ji.CurrentRunStatusId = GetCurrentJobStatus(job.CurrentRunStatus);
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update CurrentRunStatus information.");
            }
            try
            {
                ji.CurrentRunStep = job.CurrentRunStep;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update CurrentRunStep information.");
            }
            try
            {
                ji.DateCreated = job.DateCreated;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update DateCreated information.");
            }
            try
            {
                ji.DateLastModified = job.DateLastModified;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update DateLastModified information.");
            }
            try
            {
                ji.DeleteLevel = job.DeleteLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update DeleteLevel information.");
            }
            try
            {
                ji.Description = job.Description;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update Description information.");
            }
            try
            {
                ji.EmailLevel = job.EmailLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update EmailLevel information.");
            }
            try
            {
                ji.EventLogLevel = job.EventLogLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update EventLogLevel information.");
            }
            try
            {
                ji.HasSchedule = job.HasSchedule;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update HasSchedule information.");
            }
            try
            {
                ji.HasServer = job.HasServer;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update HasServer information.");
            }
            try
            {
                ji.HasStep = job.HasStep;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update HasStep information.");
            }
            try
            {
                ji.NetSendLevel = job.NetSendLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update NetSendLevel information.");
            }
            try
            {
                ji.NextRunDate = job.NextRunDate;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update NextRunDate information.");
            }
            try
            {
                ji.NextRunScheduleId = job.NextRunScheduleID;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update NextRunScheduleID information.");
            }
            try
            {
                ji.OperatorToEmail = job.OperatorToEmail;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update OperatorToEmail information.");
            }
            try
            {
                ji.OperatorToNetSend = job.OperatorToNetSend;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update OperatorToNetSend information.");
            }
            try
            {
                ji.OperatorToPage = job.OperatorToPage;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update OperatorToPage information.");
            }
            try
            {
                ji.OriginatingServer = job.OriginatingServer;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update OriginatingServer information.");
            }
            try
            {
                ji.OwnerLoginName = job.OwnerLoginName;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update OwnerLoginName information.");
            }
            try
            {
                ji.PageLevel = job.PageLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update PageLevel information.");
            }
            try
            {
                ji.StartStepId = job.StartStepID;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update StartStepID information.");
            }
            try
            {
                ji.VersionNumber = job.VersionNumber;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf+"Unable to update VersionNumber information.");
            }
        }
		/// <summary>
		/// The last outcome identifier.
		/// </summary>
		/// <param name="lastRunOutcome"></param>
		/// <returns></returns>
        private static JobResult GetLastOutcomeStatus(CompletionResult lastRunOutcome)
        {
            // Maps six CompletionResult values to JobResult one to one. Any other value throws
            // ProgrammingException, which makes UpdateJobRequiredInfo fail and so triggers its
            // retries.
            switch (lastRunOutcome)
            {
                case CompletionResult.Cancelled:
                    return JobResult.Cancelled;
                case CompletionResult.Failed:
                    return JobResult.Failed;
                case CompletionResult.Retry:
                    return JobResult.Retry;
                case CompletionResult.Succeeded:
                    return JobResult.Succeeded;
                case CompletionResult.InProgress:
                    return JobResult.InProgress;
                case CompletionResult.Unknown:
                    return JobResult.Unknown;
                default:
                    throw new ProgrammingException(AppConsts.ErrUnknownJobOutcome);

            }
        }
		/// <summary>
		/// the current job identifier.
		/// </summary>
		/// <param name="currentRunStatus"></param>
		/// <returns></returns>
        private static JobStatus GetCurrentJobStatus(JobExecutionStatus currentRunStatus)
        {
            // Maps seven execution states one to one; PerformingCompletionAction maps to
            // PerformingCompletionActions. Any other value throws, and UpdateJobInfoObject catches
            // this and leaves CurrentRunStatusId unchanged.
            switch (currentRunStatus)
            {
                case JobExecutionStatus.Executing:
                    return JobStatus.Executing;
                case JobExecutionStatus.Idle:
                    return JobStatus.Idle;
                case JobExecutionStatus.WaitingForStepToFinish:
                    return JobStatus.WaitingForStepToFinish;
                case JobExecutionStatus.PerformingCompletionAction:
                    return JobStatus.PerformingCompletionActions;
                case JobExecutionStatus.BetweenRetries:
                    return JobStatus.BetweenRetries;
                case JobExecutionStatus.Suspended:
                    return JobStatus.Suspended;
                case JobExecutionStatus.WaitingForWorkerThread:
                    return JobStatus.WaitingForWorkerThread;
                default:
                    throw new ProgrammingException(AppConsts.ErrUnknownJobExecutionStatus);
            }
        }
		/// <summary>
		/// convert the job step into a printable format.
		/// </summary>
		/// <param name="jobSteps"></param>
		/// <returns></returns>
        private static String FormatJobSteps(JobStepCollection jobSteps)
        {
            // Each step gets a 1-based counter separate from its ID, so steps with IDs 3 and 7 are
            // listed as 1 and 2. Each entry starts with a line break. An empty collection gives an
            // empty string.
            StringBuilder sb = new StringBuilder();
            int ctr = 1;
            foreach (JobStep js in jobSteps)
            {
                String x = string.Format(
					AppConsts.Lf+AppConsts.JobStepInfoFormat, ctr, js.ID, js.Name, 
					AppConsts.CamelSplit(js.SubSystem.ToString()) /* this one is an Enum */
					);
                sb.Append(x);
                ctr++;
            }
            return sb.ToString();
        }
		/// <summary>
		/// print a message in verbose mode only.
		/// </summary>
		/// <param name="msg"></param>
        private static void JobTrace(String msg)
        {
            // Before any command is stored, messages are always printed with no header; after
            // that, they are printed with MsgHeader only when VerboseLogging is set.
            if (_myJobCommand == null)
            {
                Console.WriteLine(msg);
                return;
            }
            if (_myJobCommand.VerboseLogging) Console.WriteLine(AppConsts.MsgHeader + msg);
        }

		/// <summary>
		/// for local debugging only.
		/// </summary>
		/// <returns></returns>
        private static Exception getFakeMsg()
        {
            // Builds a five-level chain: an outer FailedOperationException, then a plain
            // Exception, two ExecutionFailureExceptions and a ProgrammingException innermost. Run
            // through the first handler of ExecuteJobCommand, it would give five message lines
            // plus the job-not-running note.
            Exception myException = new ProgrammingException("This is a test exception....");
            Exception execEx = new ExecutionFailureException(
                   "CNT Failed exception fake level four....", myException);
            Exception exEx = new ExecutionFailureException(
                "CNT Failed exception fake level three....", execEx);
            Exception ex = new Exception(
                "CNT Failed exception fake level two....", exEx);
            FailedOperationException foe = new FailedOperationException(
                "CNT Failed exception fake one.", ex);

            return foe;

        }
		/// <summary>
		/// worker method to run the job.
		/// </summary>
		/// <param name="job"></param>
        private static void Run(Job job)   
        {
            Exception refreshException = null;
            int recoveryCnt = 0;
            // The baseline is read before Start. If this read fails, the baseline falls back to
            // DateTime's default value, so the first later read that succeeds ends the loop.
            DateTime lastRunDateTime = GetLastRunDateTime(job, new DateTime());
            job.Start();
            // The loop ends once the refreshed last-run date differs from the baseline. A failed
            // read returns the baseline itself, which compares equal and keeps the loop going.
            while (DateTime.Compare(lastRunDateTime, GetLastRunDateTime(job, lastRunDateTime)) == 0)
            {
                // Each pass sleeps, checks KeepRunning, refreshes, and then the loop condition
                // reads the date. SMO caches property values, so without Refresh the date would
                // not change.
                System.Threading.Thread.Sleep(AppConsts.JobRunPollingInterval);

// ReSharper disable ConditionIsAlwaysTrueOrFalse
                if (!AppConsts.KeepRunning) return;
// ReSharper restore ConditionIsAlwaysTrueOrFalse


                try
                {
                    job.Refresh();
                    if (recoveryCnt > 0) JobTrace("Successful job refresh recovery mode completed.");
                    recoveryCnt = 0;
                    refreshException = null;
                }
                catch (Exception ex)
                {
                    // Keeps the first failure of a run of consecutive failures. The check comes
                    // before the increment, so failures 1 to 120 raise recoveryCnt to 120 and
                    // failure 121 throws. Each failure waits the recovery interval plus the
                    // polling interval, and any successful refresh resets both the count and the
                    // saved exception.
                    if (refreshException == null) refreshException = ex;
                    if (recoveryCnt > 119)
                    {
                        Console.WriteLine(AppConsts.MsgHeader + "Unable to refresh the job status. " +
                            "Ending processing.");
                        throw refreshException;
                    }
                    recoveryCnt++;
                    if (recoveryCnt == 1) JobTrace("Entering job refresh recovery mode.");
                    System.Threading.Thread.Sleep(AppConsts.JobRunRecoveryInterval);
                }
            }
        }
		/// <summary>
		/// fetch the last run date.
		/// </summary>
		/// <param name="job"></param>
		/// <param name="startDateTime"></param>
		/// <returns></returns>
        private static DateTime GetLastRunDateTime(Job job, DateTime startDateTime)
        {
            try
            {
                // A property read that throws falls back to the caller's value, so the caller
                // treats the date as unchanged.
                return job.LastRunDate;
            }
            catch (Exception ex)
            {
                JobTrace("Unable to retrieve last Run date/time. " + ex.Message);
              return startDateTime;
            }
        }
    }
}
