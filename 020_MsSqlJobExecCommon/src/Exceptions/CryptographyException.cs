/*
 * Carries a caller-supplied message for password encryption or decryption failures.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    public class CryptographyException : BaseSqlJobException
    {
        public CryptographyException(string msg)
            : base(msg)
        {
        }
    }
}
