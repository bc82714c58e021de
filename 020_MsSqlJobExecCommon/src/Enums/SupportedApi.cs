/*
 * Job-control API kinds; Unspecified, value zero, is the default.
 */
namespace MsSqlJobExec.Common.Enums
{
    public enum SupportedApi
    {
        Unspecified = 0,
        Dmo = 1,
        Smo10 = 2,
        Smo09 = 3,
    }
}
