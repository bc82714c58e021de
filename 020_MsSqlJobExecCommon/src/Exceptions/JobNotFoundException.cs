/*
 * Builds its message by placing the given job name into ErrJobNotFound's format.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class JobNotFoundException : BaseSqlJobException
    {
        public JobNotFoundException(string jobName)
            : base(string.Format(AppConsts.ErrJobNotFound, jobName))
        {
        }
    }
}
