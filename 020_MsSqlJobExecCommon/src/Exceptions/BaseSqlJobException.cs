/*
 * Abstract base for this program's exceptions; it stores the constructor's message and returns it
 * from the overridden Message property.
 */
namespace MsSqlJobExec.Common.Exceptions
{
    using System;

    public abstract class BaseSqlJobException : Exception
    {
        protected BaseSqlJobException(string exceptionMessage)
        {
            _message = exceptionMessage;
        }

        private readonly string _message;

        public override string Message
        {
            get { return _message; }
        }
    }
}
