/*
 * Carries a caller-supplied message when a job cannot be run.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class UnableToRunJobException : BaseSqlJobException
    {
        public UnableToRunJobException(string msg)
            : base(msg)
        {
        }
    }
}
