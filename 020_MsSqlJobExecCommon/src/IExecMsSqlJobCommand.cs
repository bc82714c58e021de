/*
 * Contract with one call to carry out a JobCommand and one to stop it.
 */
namespace MsSqlJobExec.Common
{
    public interface IExecMsSqlJobCommand
    {
        void ExecuteJobCommand(JobCommand jobCommand);
        void StopJobCommand();
    }
}
