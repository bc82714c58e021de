/*
 * Runs or cancels a named SQL Server Agent job through SMO and fills the command's JobInfo with
 * the job's properties before and after the action. ExecuteJobCommand stores the command in static
 * state and calls RunJob, which connects, looks up the job, takes a first snapshot, then either
 * starts the job and polls until its last run date changes or stops it, and takes a second
 * snapshot. StopJobCommand reads the same static command and job to stop a job that is still
 * executing, over a new connection. SMO failures from a run are turned into a JobFailedException
 * whose message joins every nested exception message. The command and job fields are static, so
 * all instances share them and only one job is tracked at a time.
 */
using System;
using Microsoft.Data.SqlClient;
using System.Diagnostics;
using System.Text;
using System.Threading;
using MsSqlJobExec.Common;
using MsSqlJobExec.Common.Enums;
using MsSqlJobExec.Common.Exceptions;
using MsSqlJobExec.Common.Util;
using Microsoft.SqlServer.Management.Common;
using Microsoft.SqlServer.Management.Smo.Agent;
using Microsoft.SqlServer.Management.Smo;

namespace MsSqlJobExec.Smo10
{
	public class MsSqlJobExecSmoImpl : IExecMsSqlJobCommand
	{
		/// <summary>
		/// Set by ExecuteJobCommand and read by StopJobCommand and JobTrace; null until the first
		/// ExecuteJobCommand call.
		/// </summary>
		private static JobCommand _myJobCommand;
		/// <summary>
		/// Set by RunJob once the job lookup runs; StopJobCommand does nothing while it is null.
		/// </summary>
		private static Job _smoJob;
		private static readonly string Lf = Environment.NewLine;

		public void ExecuteJobCommand(JobCommand jobCommand)
		{
			// Stored before RunJob so that JobTrace can check verbosity and StopJobCommand can
			// reconnect while the run is in progress.
			_myJobCommand = jobCommand;
			try
			{
				RunJob(jobCommand);
			}
			catch (FailedOperationException foe)
			{
				Exception e = foe;
				string errMsg = e.Message;
				Console.WriteLine(Lf + "MS SQL EXEC Error ---" + Lf + "{0}", e.StackTrace);
				// Walks the inner-exception chain, appending each message on its own line; an
				// outer message "A" with one inner "B" becomes "A", newline, "B".
				while (e.InnerException != null)
				{
					errMsg = errMsg + Lf + e.InnerException.Message;
					e = e.InnerException;
				}
				// Only this path appends the not-running message; the ExecutionFailureException
				// path below does not.
				errMsg = errMsg + Lf + AppConsts.ErrJobNotRunning;
				throw new JobFailedException(errMsg);
			}
            catch (ExecutionFailureException efe)
            {
                Exception e = efe;
                string errMsg = e.Message;
                Console.WriteLine(Lf + "MS SQL EXEC Error ---" + Lf + "{0}", e.StackTrace);
                while (e.InnerException != null)
                {
                    errMsg = errMsg + Lf + e.InnerException.Message;
                    e = e.InnerException;
                }
                throw new JobFailedException(errMsg);
            }
		}


		public void StopJobCommand()
		{
			// If we were not in the middle of Running a job, then we find ourself here.
			if (_smoJob == null) return;
			// This status is the value last loaded into the shared job object, for example by the
			// most recent Refresh in Run, so it is checked again below on a new connection.
			if (_smoJob.CurrentRunStatus != JobExecutionStatus.Executing) return;
			string connStr = SqlServerUtil.GetConnectionString(_myJobCommand);
			using (var sqlConn = new SqlConnection(connStr))
			{
				var conn = new ServerConnection(sqlConn);
				Server svr = new Server(conn);
				// A separate server object is built here instead of reusing the shared job, and
				// its status is checked again right before Stop.
				var job = svr.JobServer.Jobs[_myJobCommand.JobName];
				if (job == null)
					throw new JobNotFoundException(_myJobCommand.JobName);
				// Any exception from the status check or Stop is swallowed, so a job that finishes
				// between the check and the call does not raise.
				try
				{
					if (job.CurrentRunStatus == JobExecutionStatus.Executing)
						job.Stop();
				}
				catch
				{ 
					// Do nothing...
				}
			}
		}

		private static void RunJob(JobCommand jc)
		{
			string connStr = SqlServerUtil.GetConnectionString(jc);
			// Only the form built with the second argument false is printed; the connection itself
			// uses the string from the one-argument call.
			Console.WriteLine(Lf + "Connection String = " + SqlServerUtil.GetConnectionString(jc, false));
			using (var sqlConn = new SqlConnection(connStr))
			{
				var conn = new ServerConnection(sqlConn);
				Server svr = new Server(conn);
				// Looked up by job name; a null result means no job of that name exists on the
				// server.
				_smoJob = svr.JobServer.Jobs[jc.JobName];

				if (_smoJob == null)
					throw new JobNotFoundException(jc.JobName);

				// Each run replaces any earlier JobInfo with a new object.
				jc.JobInfo = new JobInfo();
				Console.WriteLine(Lf + "Updating initial job information.");
				// The first snapshot records the job's state before anything is started or
				// stopped.
				UpdateJobInfoObject(_smoJob, jc.JobInfo);

				if (jc.ExecMode == ExecMode.Run)
				{
					Console.WriteLine(Lf + "Running job.");
					Run(_smoJob);
				}
				else if (jc.ExecMode == ExecMode.Cancel)
				{
					Console.WriteLine(Lf + "Stopping job.");
					// Cancel mode calls Stop directly, without checking whether the job is
					// executing.
					_smoJob.Stop(); /* Might be overkill */
				}
				else
					throw new ProgrammingException(AppConsts.ErrNoSuchExecutionMode);

				Console.WriteLine(Lf + "Updating job completion information.");
				// The second snapshot runs whenever Run returns, including when it returns early
				// because KeepRunning became false.
				UpdateJobInfoObject(_smoJob, jc.JobInfo);
			}
		}

		/// <summary>
		/// Any exception here sends UpdateJobInfoObject back to retry all four assignments from the
		/// start.
		/// </summary>
		private static void UpdateJobRequiredInfo(Job job, JobInfo ji)
		{
			ji.LastRunDate = job.LastRunDate;
			ji.LastRunResultDesc = job.LastRunOutcome.ToString();
			ji.LastRunResultValue = GetLastOutcomeStatus(job.LastRunOutcome);
			ji.Name = job.Name;

		}

		private static void UpdateJobInfoObject(Job job, JobInfo ji)
		{
			ji.ApiType = SupportedApi.Smo10;
			bool success = false;
			int attempts = 0;
			// Makes up to six attempts and sleeps JobRunPollingInterval after each failure,
			// including the last; on the sixth failure attempts equals 6 and the exception is
			// rethrown.
			while (!success)
			{
				try
				{
					attempts++;
					UpdateJobRequiredInfo(job, ji);
					success = true;
				}
				catch (Exception e)
				{
					Console.WriteLine(Lf + "Attempting to retry UpdateJobRequiredInfo.");
					Thread.Sleep(AppConsts.JobRunPollingInterval);
					if (attempts >= 6)
					{
						Console.WriteLine(Lf + "Failed to UpdateJobRequiredInfo.");
						throw e;
					}
				}
			}


			// Each optional property is read in its own try, so a failing getter only logs a line
			// and leaves that field at its current value while the remaining fields are still
			// filled.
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
				ji.CategoryId = job.CategoryID;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Category ID.");
			}

			try
			{
				ji.CategoryType = job.CategoryType;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Category Type.");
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
				// An unmapped status makes GetCurrentJobStatus throw a ProgrammingException, which
				// this catch logs and swallows.
				ji.CurrentRunStatusId = GetCurrentJobStatus(job.CurrentRunStatus);
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Category ID.");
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
				ji.DateCreated = job.DateCreated;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Category ID.");
			}

			try
			{
				ji.DateLastModified = job.DateLastModified;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Date Last Modified.");
			}

			try
			{
				ji.DeleteLevel = job.DeleteLevel.ToString();
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Delete Level.");
			}

			try
			{
				ji.Description = job.Description;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Job Description.");

			}

			try
			{
				ji.EmailLevel = job.EmailLevel.ToString();
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Email Level.");
			}

			try
			{
				ji.EventLogLevel = job.EventLogLevel.ToString();
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Category ID.");
			}

			try
			{
				ji.HasSchedule = job.HasSchedule;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Has Schedule.");
			}


			try
			{
				ji.HasServer = job.HasServer;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Has Server.");
			}


			try
			{
				ji.HasStep = job.HasStep;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Has Steps.");
			}

			try
			{
				ji.IsEnabled = job.IsEnabled;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Enabled.");
			}


			try
			{
				ji.JobId = job.JobID.ToString();
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Job ID.");
			}

			try
			{
				// A failure while enumerating or formatting the steps leaves JobSteps unchanged.
				ji.JobSteps = FormatJobSteps(job.JobSteps);
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject Format JobSteps.");
			}

			try
			{
				ji.JobType = job.JobType.ToString();
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject JobType.");
			}

			try
			{
				ji.NetSendLevel = job.NetSendLevel.ToString();
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject NetSendLevel.");
			}

			try
			{
				ji.NextRunDate = job.NextRunDate;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject NextRunDate.");
			}

			try
			{
				ji.NextRunScheduleId = job.NextRunScheduleID;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject NextRunSchedule ID.");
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
				ji.OwnerLoginName = job.OwnerLoginName;
			}
			catch (Exception)
			{
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject OwnerLoginName.");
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
				Console.WriteLine(Lf + "Unable to UpdateJobInfoObject StartStep ID.");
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
		/// Maps each SMO CompletionResult to the JobResult of the same name; any other value throws
		/// a ProgrammingException.
		/// </summary>
		private static JobResult GetLastOutcomeStatus(CompletionResult lastRunOutcome)
		{
			switch (lastRunOutcome)
			{
				case CompletionResult.Failed:
					return JobResult.Failed;

				case CompletionResult.Succeeded:
					return JobResult.Succeeded;

				case CompletionResult.Retry:
					return JobResult.Retry;

				case CompletionResult.Cancelled:
					return JobResult.Cancelled;

				case CompletionResult.InProgress:
					return JobResult.InProgress;

				case CompletionResult.Unknown:
					return JobResult.Unknown;

				default:
					throw new ProgrammingException(AppConsts.ErrUnknownJobOutcome);
			}
		}

		/// <summary>
		/// Maps SMO execution states one to one, except that PerformingCompletionAction becomes
		/// PerformingCompletionActions; any other value throws.
		/// </summary>
		private static JobStatus GetCurrentJobStatus(JobExecutionStatus currentRunStatus)
		{
			switch (currentRunStatus)
			{
				case JobExecutionStatus.Executing:
					return JobStatus.Executing;

				case JobExecutionStatus.WaitingForWorkerThread:
					return JobStatus.WaitingForWorkerThread;

				case JobExecutionStatus.BetweenRetries:
					return JobStatus.BetweenRetries;

				case JobExecutionStatus.Idle:
					return JobStatus.Idle;

				case JobExecutionStatus.Suspended:
					return JobStatus.Suspended;

				case JobExecutionStatus.WaitingForStepToFinish:
					return JobStatus.WaitingForStepToFinish;

				case JobExecutionStatus.PerformingCompletionAction:
					return JobStatus.PerformingCompletionActions;

				default:
					throw new ProgrammingException(AppConsts.ErrUnknownJobExecutionStatus);
			}
		}

		/// <summary>
		/// Builds one line per step, numbered from 1 in enumeration order apart from the step's own
		/// ID; two steps give lines numbered 1 and 2, and an empty collection gives an empty
		/// string.
		/// </summary>
		private static string FormatJobSteps(JobStepCollection jobSteps)
		{
			StringBuilder jobStepListStr = new StringBuilder();
			int stepCount = 1;
			foreach (JobStep step in jobSteps)
			{
				string jobStepStr = string.Format(AppConsts.Lf + AppConsts.JobStepInfoFormat,
				                                  stepCount, 
				                                  step.ID,
				                                  step.Name,
				                                  AppConsts.CamelSplit(step.SubSystem.ToString()));
				jobStepListStr.Append(jobStepStr);
				stepCount++;
			}

			return jobStepListStr.ToString();
		}

		/// <summary>
		/// With no command stored, every message is printed without a header; once a command
		/// exists, messages are printed with MsgHeader only when VerboseLogging is set.
		/// </summary>
		private static void JobTrace(string msg)
		{
			if (_myJobCommand == null)
			{
				Console.WriteLine(msg);
			}
			else if (_myJobCommand.VerboseLogging)
				Console.WriteLine(AppConsts.MsgHeader + msg);
		}

		/// <summary>
		/// Completion is detected when LastRunDate differs from the value read before Start, not by
		/// watching the current run status.
		/// </summary>
		private static void Run(Job job)
		{
			Exception ExceptionToReport = null;
			int errorCount = 0;

			// If the date cannot be read, the default DateTime becomes the baseline.
			DateTime ldt = GetLastRunDateTime(job, new DateTime()); /* Set to zero */


			job.Start();
			// A failed read returns ldt itself, so read errors keep the loop waiting instead of
			// ending it; a false KeepRunning ends it without a result.
			while (DateTime.Compare(ldt, GetLastRunDateTime(job, ldt)) == 0)
			{
				// Wait and poll...
				Thread.Sleep(AppConsts.JobRunPollingInterval);

				// Check for ctrl + c (or the service being stopped, etc.)
				if (!AppConsts.KeepRunning) return;

				try
				{
					// Refresh reloads the job's properties from the server so the next LastRunDate
					// read can show a new run.
					job.Refresh();
					if (errorCount > 0)
						JobTrace("Successful job refresh recovery mode completed.");
					// Only consecutive failures count toward the limit, so one success clears the
					// streak.
					errorCount = 0; /* Reset when we successfully refresh */
					ExceptionToReport = null;
				}
				catch (Exception e)
				{
					// The first exception of a failure streak is kept and is the one rethrown.
					if (ExceptionToReport == null)
						ExceptionToReport = e;
					// The check runs before the increment, so the 121st consecutive failure
					// throws; each failure waits the recovery interval on top of the polling
					// interval.
					if (errorCount > 119) /* Give up after too many failed refreshes in a row. */
					{
						Console.WriteLine(AppConsts.MsgHeader + "Unable to refresh the job status. Ending processing.");
						throw ExceptionToReport;
					}
					errorCount++;
					if (errorCount == 1)
						JobTrace("Entering job refresh recovery mode.");
					Thread.Sleep(AppConsts.JobRunRecoveryInterval);
				}
			} // While still executing
		}

		/// <summary>
		/// Returns the job's last run date, or the given fallback after logging through JobTrace if
		/// reading the property throws.
		/// </summary>
		private static DateTime GetLastRunDateTime(Job job, DateTime startDateTime)
		{
			try
			{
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
