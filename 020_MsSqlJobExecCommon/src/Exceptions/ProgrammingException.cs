/*
 * Carries a caller-supplied message for errors in the program's own logic.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class ProgrammingException : BaseSqlJobException
    {
        public ProgrammingException(string msg)
            : base(msg)
        {
        }
    }
}
