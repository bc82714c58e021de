/*
 * Strips known driver and API prefixes from error text before it is shown; the static constructor
 * fills the removal list once, and Cleanse removes each entry in list order.
 */
namespace MsSqlJobExec.Common.Util
{
    using System.Collections.Generic;

    public static class ErrorCleanser
    {
        static ErrorCleanser()
        {
            Detritus = new List<string>
                           {
                               "with CLSID {10020200-E260-11CF-AE68-00AA004A34D5} ",
                               "due to the following error: 80040154",
                               "[Microsoft][ODBC SQL Server Driver][SQL Server]SQLServerAgent Error:",
                               "[Microsoft][ODBC SQL Server Driver][SQL Server]",
                               "[Microsoft][ODBC SQL Server Driver]",
                               "[Microsoft]",
                               "SQLDMOJobOutcome_",
                               "SQLDMOJobExecution_"
                           };
        }

        private static readonly List<string> Detritus;

        public static string Cleanse(string dirty)
        {
            string ret = dirty;
            // Longer ODBC prefixes come before the shorter ones they contain, so '[Microsoft][ODBC
            // SQL Server Driver][SQL Server]Login failed' becomes 'Login failed'. A null input
            // throws at Contains.
            foreach (string s in Detritus)
            {
                if (ret.Contains(s))
                    ret = ret.Replace(s, string.Empty);
            }
            return ret;
        }
    }
}
