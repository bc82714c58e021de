// Stands in for IBM.Data.DB2.iSeries, IBM's .NET provider for DB2 for i (iDB2Connection, iDB2Command,
// iDB2DataReader). The host's database is not rebuilt: a connection opens without a host, and every
// reader it gives has no columns and no rows.
using System;
using System.Data;

namespace IBM.Data.DB2.iSeries
{
    public class iDB2Connection
    {
        private ConnectionState state = ConnectionState.Closed;

        public iDB2Connection(string connectionString) { }

        public ConnectionState State { get { return state; } }

        /// <summary>The host's release ("VV.RR.MMMM"); empty, as no host answers.</summary>
        public string ServerVersion { get { return ""; } }

        public void Open() { state = ConnectionState.Open; }
        public void Close() { state = ConnectionState.Closed; }
    }

    public class iDB2Command : IDisposable
    {
        public iDB2Command(string cmdText, iDB2Connection connection) { }

        /// <summary>A reader over no rows.</summary>
        public iDB2DataReader ExecuteReader() { return new iDB2DataReader(); }

        public void Dispose() { }
    }

    public class iDB2DataReader
    {
        internal iDB2DataReader() { }

        public int FieldCount { get { return 0; } }
        public bool Read() { return false; }
        public string GetName(int i) { throw new IndexOutOfRangeException(); }
        public int GetOrdinal(string name) { throw new IndexOutOfRangeException(name); }
        public object GetValue(int i) { throw new InvalidOperationException("No data exists for the row/column."); }
        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length)
        {
            throw new InvalidOperationException("No data exists for the row/column.");
        }
        public void Close() { }
    }
}
