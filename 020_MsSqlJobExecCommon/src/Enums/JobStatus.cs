/*
 * Execution states a job can report; Unknown, value zero, is the default.
 */
namespace MsSqlJobExec.Common.Enums
{
    public enum JobStatus
    {
        Unknown,
        Executing,
        WaitingForWorkerThread,
        BetweenRetries,
        Idle,
        Suspended,
        WaitingForStepToFinish,
        PerformingCompletionActions
    }
}
