/*
 * Connection helpers for msdb: building a connection string from a JobCommand, reading the
 * server's major version into that command, turning SQL Agent integer dates and times into
 * DateTime, and flattening a SqlException into display text. GetConnectionString feeds
 * GetSqlServerVersion, whose result ConnectAndGetVersion stores on the command, so the command's
 * server and login settings must be filled first.
 */
namespace MsSqlJobExec.Common.Util
{
    using System;
    using System.Data.SqlClient;
    using System.Text;

    public static class SqlServerUtil
    {
        public static string GetConnectionString(JobCommand jobCommand)
        {
            return GetConnectionString(jobCommand, true);
        }

        /// <summary>
        /// The server falls back to the default local instance when none is given, while
        /// RemoteInstance always uses the given name. Only SQL authentication adds a user and
        /// password; showPassword false puts asterisks in place of the password, for display.
        /// </summary>
        public static string GetConnectionString(JobCommand jobCommand, bool showPassword)
        {
            var sb = new SqlConnectionStringBuilder
                         {
                             InitialCatalog = AppConsts.InitialCatalog
                         };
            if (string.IsNullOrEmpty(jobCommand.ServerInstance))
                sb.DataSource = AppConsts.DefaultInstanceName;
            else
                sb.DataSource = jobCommand.ServerInstance;
            if (jobCommand.RemoteInstance)
                sb.DataSource = jobCommand.ServerInstance;

            sb.IntegratedSecurity = jobCommand.TrustedConnection;
            if (sb.IntegratedSecurity.Equals(false))
            {
                sb.UserID = jobCommand.UserName;
                if (showPassword)
                {
                    sb.Password = jobCommand.Password;
                }
                else
                {
                    sb.Password = @"******";
                }
            }
            return sb.ConnectionString;
        }

        /// <summary>
        /// dateNum holds yyyymmdd and timeNum hhmmss as decimal digits; timeNum 93005 gives hour 9,
        /// minute 30, second 5. Any value DateTime rejects, such as dateNum 0 giving year 0,
        /// returns startDateTime instead.
        /// </summary>
        public static DateTime GetDateTimeFromSqlAgentFormat(int dateNum, int timeNum, DateTime startDateTime)
        {
            try
            {
                int year = dateNum / 10000;
                int month = (dateNum - (year * 10000)) / 100;
                int day = dateNum % 100;
                int hour = timeNum / 10000;
                int minute = (timeNum - (hour * 10000)) / 100;
                int second = timeNum % 100;
                return new DateTime(year, month, day, hour, minute, second);
            }
            catch (ArgumentOutOfRangeException)
            {
                return startDateTime;
            }
        }

        /// <summary>
        /// Falls back to new DateTime(), which is DateTime.MinValue.
        /// </summary>
        public static DateTime GetDateTimeFromSqlAgentFormat(int dateNum, int timeNum)
        {
            return GetDateTimeFromSqlAgentFormat(dateNum, timeNum, new DateTime());
        }

        public static void ConnectAndGetVersion(JobCommand jobCommand)
        {
            jobCommand.SqlServerVersion = GetSqlServerVersion(jobCommand);
        }

        /// <summary>
        /// Opens and closes a connection for one scalar query; a reply like 13.0.5026.0 splits on
        /// dots and parses to 13. Connection and parse failures propagate to the caller.
        /// </summary>
        private static int GetSqlServerVersion(JobCommand jobCommand)
        {
            string cs = GetConnectionString(jobCommand);
            object svr;
            using (var conn = new SqlConnection(cs))
            {
                conn.Open();
                var cmd = new SqlCommand(AppConsts.VersionQuery, conn);
                svr = cmd.ExecuteScalar();
            }
            string[] vers = svr.ToString().Split(AppConsts.VersionNumberDelimiter);
            return int.Parse(vers[0]);
        }

        /// <summary>
        /// Starts with the top message, then appends each contained error; errors of class 20 or
        /// above, which SQL Server treats as fatal, get the serious-connection header first.
        /// </summary>
        public static string TranslateSqlException(SqlException sqlException)
        {
            var sb = new StringBuilder(sqlException.Message + AppConsts.Lf2);
            foreach (SqlError err in sqlException.Errors)
            {
                if (err.Class >= 20)
                    sb.Append(AppConsts.ErrSqlConnection);
                sb.Append(err.Message + AppConsts.Lf2);
            }
            return sb.ToString();
        }
    }
}
