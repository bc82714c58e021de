/*
 * Carries a caller-supplied message for a job that failed.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class JobFailedException : BaseSqlJobException
    {
        public JobFailedException(string msg)
            : base(msg)
        {
        }
    }
}
