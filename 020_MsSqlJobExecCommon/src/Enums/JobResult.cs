/*
 * Job outcomes whose integer values JobCommand's logging methods return as result codes.
 */
namespace MsSqlJobExec.Common.Enums
{
    public enum JobResult
    {
        Succeeded,
        Cancelled,
        Failed,
        InProgress = 10,
        Retry = 20,
        Unknown = 30
    }
}
