using System;
using System.Threading;
using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Enums;
using MsSqlJobExec.Common.Exceptions;
using MsSqlJobExec.Common.Util;

namespace MsSqlJobExec.Dmo
{
    public class MsSqlJobExecDmoImpl: IExecMsSqlJobCommand
    {
        private static readonly string Lf = Environment.NewLine;
        private const StringComparison NoCase = StringComparison.CurrentCultureIgnoreCase;
        /// <summary>
        /// Both fields are static, so all instances share one current command and one current job;
        /// StopJobCommand acts on whichever job was found last.
        /// </summary>
        private static JobCommand _myJobCommand;
        private static SQLDMO.Job _dmoJob;

        public void ExecuteJobCommand(JobCommand jobCommand)
        {
            // Set before RunJob so JobTrace can honour VerboseLogging during the run.
            _myJobCommand = jobCommand;
            try
            {
                RunJob(jobCommand);
            }
            catch (Exception ex)
            {
                Exception wrkEx = ex;
                string msgOut = wrkEx.Message;
                Console.WriteLine(Lf + "MS SQL EXEC Error ---" + Lf + "{0}", wrkEx.StackTrace);
                // Messages of every nested inner exception are joined, one per line, into the
                // single JobFailedException message; the original exception types and stack traces
                // are not carried over, only printed above.
                while (wrkEx.InnerException != null)
                {
                    msgOut = msgOut + Lf + wrkEx.InnerException.Message;
                    wrkEx = wrkEx.InnerException;
                }
                throw new JobFailedException(msgOut);
            }
        }

        // Stopping the job that was started
        public void StopJobCommand()
        {
            // Nothing to stop until RunJob has found a job.
            if (_dmoJob == null) return;
            // We wound up having blocking locked up jobs and then this 
            // will fail because the dmo instance is dead.
            if (_dmoJob.CurrentRunStatus != SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Executing) return;
            _dmoJob.Stop();
        }

        #region Execution/Control Methods

        private static void RunJob(JobCommand jc)
        {
            // Instantiate the DMO Instance for proeprties.
            SQLDMO.SQLServerClass dmoServerInstance = new SQLDMO.SQLServerClass();

            // Create connection to the supplied SQL Server Instance.
            if (jc.TrustedConnection)
                dmoServerInstance.LoginSecure = true;
            
            // With LoginSecure set, the user name and password are still passed to Connect.
            dmoServerInstance.Connect(jc.ServerInstance, jc.UserName, jc.Password);

            // If there are no jobs on the SQL Server Instance then throw exception.
            if (dmoServerInstance.JobServer.Jobs.Count < 1)
                throw new UnableToRunJobException(AppConsts.ErrNoJobsFound);

            // Find the job passed in from the command line.
            _dmoJob = FindJob(dmoServerInstance, jc);
            if (_dmoJob == null)
                throw new JobNotFoundException(_myJobCommand.JobName);

            // A fresh JobInfo replaces any earlier one, so info from a previous call on the same
            // command is discarded.
            jc.JobInfo = new JobInfo();
            // Do the initial request for info about the job.
            Console.WriteLine(Lf + "Updating inital job information.");
            // The first snapshot is taken before Run or Stop so the caller has job details even if
            // the action then fails.
            UpdateJobInfoObject(_dmoJob, jc.JobInfo);

            // If the job is not found then throw an exception of this.
            if (_dmoJob == null)
                throw new JobNotFoundException(jc.JobName);

            // If the execute mode is set to run the job then we proceed with the running of the job.
            if (jc.ExecMode == ExecMode.Run)
            {
                Console.WriteLine(Lf + "Running job.");
                Run(_dmoJob);
            }
            // Otherwise if we are to stop the job then stop it.
            else if (jc.ExecMode == ExecMode.Cancel)
            {
                Console.WriteLine(Lf + "Stopping job.");
                // In Stop mode there is no waiting; the completion snapshot is taken right after
                // the stop request.
                _dmoJob.Stop();
            }
            // Unknown execution mode.
            else
                throw new ProgrammingException(AppConsts.ErrNoSuchExecutionMode);

            Console.WriteLine(Lf + "Updating job completion information.");
            // In Run mode this second snapshot reflects the finished run, since Run returns only
            // after the last-run time changed or an interrupt.
            UpdateJobInfoObject(_dmoJob, jc.JobInfo);
        }

        private static void UpdateJobRequiredInfo(SQLDMO.Job job, JobInfo ji)
        {
            // The required fields include the last-run time that Run uses to detect completion.
            ji.LastRunDate = SqlServerUtil.GetDateTimeFromSqlAgentFormat(job.LastRunDate, job.LastRunTime);
            ji.LastRunResultDesc = job.LastRunOutcome.ToString();
            ji.LastRunResultValue = GetLastOutcomeStatus(job.LastRunOutcome);
            ji.Name = job.Name;
        }


        private static void UpdateJobInfoObject(SQLDMO.Job job, JobInfo ji)
        {
            ji.ApiType = SupportedApi.Dmo;

            // In cases when we have monitoring apps attached and heavy load, we fail from time to time
            // to retrieve a job refresh. So we retry a few times to get the job refresh since those are now
            // requirements.
            bool done = false;
            int trycnt = 0;
            while (!done)
            {
                try
                {
                    trycnt++;
                    // Only these four fields are required; any of them failing triggers the retry.
                    // Every field after this loop is optional and its failure is logged and
                    // skipped, leaving the previous value in place.
                    UpdateJobRequiredInfo(job, ji);
                    done = true;
                }
                catch (Exception exception)
                {
                    Console.WriteLine(Lf + "Attempting to retry UpdateJobRequiredInfo.");
                    Thread.Sleep(AppConsts.JobRunPollingInterval);
                    // Six attempts in all, with a polling-interval sleep after each failure
                    // including the last; the exception from the sixth attempt is rethrown with
                    // its stack trace reset.
                    if (trycnt >= 6)
                    {
                        Console.WriteLine(Lf + "Failed to UpdateJobRequiredInfo.");
                        throw exception;
                    }
                }
            }


            try
            {
                ji.Category = job.Category;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Category.");
            }
            try
            {
                ji.CurrentRunRetryAttempt = job.CurrentRunRetryAttempt;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject CurrentRunRetryAttempt.");
            }
            try
            {
                ji.CurrentRunStatus = job.CurrentRunStatus.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject CurrentRunStatus.");
            }
            try
            {
                ji.CurrentRunStatusId = GetCurrentJobStatus(job.CurrentRunStatus);
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject CurrentRunStatus.");
            }
            try
            {
                ji.CurrentRunStep = job.CurrentRunStep;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject CurrentRunStep.");
            }
            try
            {
                // DateTime.Parse uses the current culture, so the accepted date text depends on
                // the machine's regional settings.
                ji.DateCreated = DateTime.Parse(job.DateCreated);
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject DateCreated.");
            }
            try
            {
                ji.DateLastModified = DateTime.Parse(job.DateLastModified);
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject DateLastModified.");
            }
            try
            {
                ji.DeleteLevel = job.DeleteLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject DeleteLevel.");
            }
            try
            {
                ji.EmailLevel = job.EmailLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject EmailLevel.");
            }
            try
            {
                ji.EventLogLevel = job.EventlogLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject EventlogLevel.");
            }
            try
            {
                ji.HasSchedule = job.HasSchedule;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject HasSchedule.");
            }
            try
            {
                ji.HasServer = job.HasServer;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject HasServer.");
            }
            try
            {
                ji.HasStep = job.HasStep;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject HasStep.");
            }
            try
            {
                ji.IsEnabled = job.Enabled;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Job Enabled.");
            }
            try
            {
                ji.JobId = job.JobID;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject JobID.");
            }
            try
            {
                ji.JobType = job.Type.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Type.");
            }
            try
            {
                ji.NetSendLevel = job.NetSendLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject NetSendLevel.");
            }
            // Unlike the surrounding fields, this conversion is not wrapped, so a failure here
            // propagates out of UpdateJobInfoObject and fails the whole command.
            ji.NextRunDate = SqlServerUtil.GetDateTimeFromSqlAgentFormat(job.NextRunDate, job.NextRunTime);
            try
            {
                ji.NextRunScheduleId = job.NextRunScheduleID;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject NextRunScheduleID.");
            }
            try
            {
                ji.OperatorToEmail = job.OperatorToEmail;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject OperatorToEmail.");
            }
            try
            {
                ji.OperatorToNetSend = job.OperatorToNetSend;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject OperatorToNetSend.");
            }
            try
            {
                ji.OperatorToPage = job.OperatorToPage;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject OperatorToPage.");
            }
            try
            {
                ji.OriginatingServer = job.OriginatingServer;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject OriginatingServer.");
            }
            try
            {
                ji.OwnerLoginName = job.Owner;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Owner.");
            }
            try
            {
                ji.PageLevel = job.PageLevel.ToString();
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject PageLevel.");
            }
            try
            {
                ji.StartStepId = job.StartStepID;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject StartStepID.");
            }
            try
            {
                ji.VersionNumber = job.VersionNumber;
            }
            catch (Exception)
            {
                Console.WriteLine(Lf + "Unable to UpdateJobInfoObject VersionNumber.");
            }
        }

        /// <summary>
        /// Maps the server's last-run outcome to the runner's result. Any outcome value not
        /// listed throws.
        /// </summary>
        private static JobResult GetLastOutcomeStatus(SQLDMO.SQLDMO_JOBOUTCOME_TYPE lastRunOutcome)
        {
            switch (lastRunOutcome)
            {
                case SQLDMO.SQLDMO_JOBOUTCOME_TYPE.SQLDMOJobOutcome_Failed:
                    return JobResult.Failed;
                case SQLDMO.SQLDMO_JOBOUTCOME_TYPE.SQLDMOJobOutcome_Succeeded:
                    return JobResult.Succeeded;
                case SQLDMO.SQLDMO_JOBOUTCOME_TYPE.SQLDMOJobOutcome_Cancelled:
                    return JobResult.Cancelled;
                case SQLDMO.SQLDMO_JOBOUTCOME_TYPE.SQLDMOJobOutcome_InProgress:
                    return JobResult.InProgress;
                case SQLDMO.SQLDMO_JOBOUTCOME_TYPE.SQLDMOJobOutcome_Unknown:
                    return JobResult.Unknown;
                default:
                    throw new ProgrammingException(AppConsts.ErrUnknownJobOutcome);
            }
        }

        /// <summary>
        /// Maps the server's execution status to JobStatus; any status not listed throws, which
        /// here is caught by the surrounding field guard and only logged.
        /// </summary>
        private static JobStatus GetCurrentJobStatus(SQLDMO.SQLDMO_JOBEXECUTION_STATUS status)
        {
            switch (status)
            {
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Unknown:
                    return JobStatus.Unknown;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Executing:
                    return JobStatus.Executing;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_WaitingForWorkerThread:
                    return JobStatus.WaitingForWorkerThread;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_BetweenRetries:
                    return JobStatus.BetweenRetries;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Idle:
                    return JobStatus.Idle;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_Suspended:
                    return JobStatus.Suspended;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_WaitingForStepToFinish:
                    return JobStatus.WaitingForStepToFinish;
                case SQLDMO.SQLDMO_JOBEXECUTION_STATUS.SQLDMOJobExecution_PerformingCompletionActions:
                    return JobStatus.PerformingCompletionActions;

                default:
                    throw new ProgrammingException(AppConsts.ErrUnknownJobExecutionStatus);
            }
        }

        /// <summary>
        /// Returns the first job whose name matches ignoring case under the current culture, or
        /// null when none match.
        /// </summary>
        private static SQLDMO.Job FindJob(SQLDMO._SQLServer sqlServer, JobCommand jc)
        {
            foreach (SQLDMO.Job wrkJob in sqlServer.JobServer.Jobs)
                if (wrkJob.Name.Equals(jc.JobName, StringComparison.CurrentCultureIgnoreCase))
                    return wrkJob;

            return null;
        }
        #endregion

        #region Job Run Methods

        private static void Run(SQLDMO.Job job)
        {
			// For underlying failures to refresh the objects
			// that inform us of status.
			Exception except = null;
			int retryCnt = 0;
        	
            // The default DateTime is passed as the fallback, so if the last-run value cannot be
            // read before Start, the baseline is that default value and any readable time after
            // Start ends the wait.
            DateTime previousJobRunDateTime = GetLastRunDateTime(job, new DateTime());
            job.Start(null);

            // Completion is detected by the job's last-run date and time moving past the value
            // read before Start; the loop exits on the first poll where they differ. If the job
            // never finishes and never reports a new last-run time, this loop only ends through
            // KeepRunning turning false or the refresh retry limit.
            while (DateTime.Compare(previousJobRunDateTime, GetLastRunDateTime(job, previousJobRunDateTime)) == 0)
            {
                Thread.Sleep(AppConsts.JobRunPollingInterval);

                // If Ctrl-c or other interrupt was encountered we bail out...
                if (!AppConsts.KeepRunning)
                {
                    // On an interrupt the job is stopped on the server and Run returns normally,
                    // so RunJob still goes on to record completion info.
                    job.Stop();
                    return;
                }
                // Try and refresh the job status for the viewing state.
                try
                {
                    // Refresh reloads the job's properties so the next last-run read sees the
                    // server's current state.
                    job.Refresh();
                    
                    // If we were coming back from a failure then we call it 
                    // out so they are informed we are back.
                    if (retryCnt >0)
                    	JobTrace("Successful job refresh recovery mode completed.");
                    // A single successful refresh clears both the counter and the saved exception,
                    // so the limit counts only consecutive failures.
                    retryCnt = 0;
                    except = null;
                    
                }
                catch (Exception ex)
                {
                	// Keep the original exception, and throw it if we give up.
                	if (except == null)
						except = ex;
                
                	// If we are past the retry limit it is time to exit.
                	// This is done in cases where we get an
                	// underlying DMO exception and otherwise
                	// would loop forever on the subsequent
                	// Runs we run in recovery mode.
					if (retryCnt > 119)
					{
						Console.WriteLine(AppConsts.MsgHeader + "Unable to refresh the job status. Ending processing.");	
						// The first exception of the current failure streak is rethrown, not the
						// latest one; rethrowing with throw except resets its stack trace to this
						// point.
						throw except;
					}
                	retryCnt++;
                	// Logged only on entering the failure streak, not on each retry.
                	if (retryCnt == 1)
                		JobTrace("Entering job refresh recovery mode.");
                		
                    // We can fail when the job being run has some kind of
                    // connection collisiion i.e. the target database for the
                    // job results is blocked. Wait a bit and try to refresh again.
                    // This is fine since ultimately we are waiting on the last saved
                    // state information to see that the job ran and
                    // completed appropriately.
                    Thread.Sleep(AppConsts.JobRunRecoveryInterval);
                }
            }
        }


        private static void JobTrace(string msg)
        {
            // With no command recorded every trace is printed without the header; otherwise traces
            // appear only when verbose logging is on.
            if (_myJobCommand == null)
            {
                Console.WriteLine(msg);                
            }
            else if (_myJobCommand.VerboseLogging)
                Console.WriteLine(AppConsts.MsgHeader + msg);
        }

        // Attempt to get the last run date; if that fails
        // just return the startDateTime.
        // The last run date changes once the job has been
        // executed, so it is the field we use to see if the job
        // has been executed.
        
        private static DateTime GetLastRunDateTime(SQLDMO.Job job, DateTime startDateTime)
        {
			try
			{
				return SqlServerUtil.GetDateTimeFromSqlAgentFormat(job.LastRunDate, job.LastRunTime, startDateTime);
			}
			catch (Exception except)
			{
                JobTrace("Unable to retrieve last Run date/time. " + except.Message);
				// On any read failure the caller's value is returned, which Run treats as "not yet
				// changed" and keeps waiting.
				return startDateTime;
			}
        }

        #endregion
    }
}
