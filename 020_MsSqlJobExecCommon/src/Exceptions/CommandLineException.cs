/*
 * Thrown for invalid or inconsistent command-line input, such as failed JobCommand.Validate
 * checks.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class CommandLineException : BaseSqlJobException
    {
        public CommandLineException(string msg)
            : base(msg)
        {
        }
    }
}
