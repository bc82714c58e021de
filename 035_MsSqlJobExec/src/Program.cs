using System;

namespace MsSqlJobExec
{
    /// <summary>
    /// Autonomously executes a local or remote Server-side Job
    /// </summary>
    public static class Program
    {
        /// <summary>
        /// Standard Main method
        /// </summary>
        /// <param name="args">Object containing all expected parameters</param>
        /// <returns>Exit code</returns>
        public static int Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.WriteLine("Error: Incorrect number of parameters supplied. Expecting a single, base64-encoded block of data supplied by the  Agent.");
                return 2;
            }

            try
            {
                return AppLogic.Execute(args[0]);
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                Console.WriteLine(e.StackTrace);

                return 2;
            }
        }
    }
}
