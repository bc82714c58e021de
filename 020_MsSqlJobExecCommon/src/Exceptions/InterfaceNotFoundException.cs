/*
 * Always carries the fixed ErrInterfaceNotFound message; its constructor takes no arguments.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class InterfaceNotFoundException : BaseSqlJobException
    {
        public InterfaceNotFoundException()
            : base(AppConsts.ErrInterfaceNotFound)
        {
        }
    }
}
