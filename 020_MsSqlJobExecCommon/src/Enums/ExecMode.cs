/*
 * Chooses whether a job command starts a job or cancels it.
 */
namespace MsSqlJobExec.Common.Enums
{
    public enum ExecMode
    {
        Run,
        Cancel
    }
}
