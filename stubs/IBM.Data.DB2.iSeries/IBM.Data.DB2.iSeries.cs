// Stands in for IBM.Data.DB2.iSeries, IBM's .NET provider for DB2 for i (iDB2Connection, iDB2Command,
// iDB2DataReader). The host's database is not rebuilt: a connection opens without a host, and every
// reader it gives has no columns and no rows. Without a user and password a windowed program gets IBM i
// Access's sign-on window (a console program, such as a test host, none), and what is typed signs on to
// the host stand-in (stubs/ClientAccess), which keeps it for the system.
using System;
using System.Data;
using System.Data.Common;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace IBM.Data.DB2.iSeries
{
    public class iDB2Connection
    {
        private ConnectionState state = ConnectionState.Closed;

        private readonly DbConnectionStringBuilder settings = new DbConnectionStringBuilder();

        public iDB2Connection(string connectionString) { settings.ConnectionString = connectionString; }

        public ConnectionState State { get { return state; } }

        /// <summary>The host's release ("VV.RR.MMMM"); empty, as no host answers.</summary>
        public string ServerVersion { get { return ""; } }

        public void Open()
        {
            if ((string.IsNullOrEmpty(Setting("UserID")) || string.IsNullOrEmpty(Setting("Password"))) && SignOn.Windowed())
                SignOn.Prompt(Setting("DataSource"));
            state = ConnectionState.Open;
        }

        private string Setting(string key) => settings.TryGetValue(key, out object value) ? Convert.ToString(value) : "";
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

    /// <summary>The sign-on window of IBM i Access, and the sign-on it makes through the host's C API.</summary>
    static class SignOn
    {
        const string Lib = "ClientAccess";
        [DllImport(Lib)] static extern int cwbSV_CreateErrHandle(out int errorHandle);
        [DllImport(Lib)] static extern int cwbSV_DeleteErrHandle(int errorHandle);
        [DllImport(Lib)] static extern int cwbSV_GetErrText(int errorHandle, StringBuilder text, int size, out int length);
        [DllImport(Lib)] static extern int cwbCO_CreateSystem(string systemName, out int systemHandle);
        [DllImport(Lib)] static extern int cwbCO_DeleteSystem(int systemHandle);
        [DllImport(Lib)] static extern int cwbCO_SetUserIDEx(int systemHandle, string userID);
        [DllImport(Lib)] static extern int cwbCO_SetPassword(int systemHandle, string password);
        [DllImport(Lib)] static extern int cwbCO_Signon(int systemHandle, int errorHandle);

        /// <summary>True when the program is a windowed one (PE subsystem 2, Windows GUI).</summary>
        internal static bool Windowed()
        {
            string program = System.Reflection.Assembly.GetEntryAssembly()?.Location;
            if (string.IsNullOrEmpty(program)) return false;
            using (var reader = new System.IO.BinaryReader(System.IO.File.OpenRead(program)))
            {
                reader.BaseStream.Position = 0x3C;
                reader.BaseStream.Position = reader.ReadInt32() + 24 + 68;
                return reader.ReadUInt16() == 2;
            }
        }

        /// <summary>Asks for a user and password and signs them on to the system; throws when that fails or is cancelled.</summary>
        internal static void Prompt(string system)
        {
            var user = new TextBox { Location = new Point(90, 38), Size = new Size(150, 20), CharacterCasing = CharacterCasing.Upper, MaxLength = 10 };
            var password = new TextBox { Location = new Point(90, 64), Size = new Size(150, 20), UseSystemPasswordChar = true };
            var ok = new Button { Text = "OK", Location = new Point(84, 96), Size = new Size(75, 23), DialogResult = DialogResult.OK };
            var cancel = new Button { Text = "Cancel", Location = new Point(165, 96), Size = new Size(75, 23), DialogResult = DialogResult.Cancel };
            using (var form = new Form { Text = "Signon to IBM i", ClientSize = new Size(252, 130), FormBorderStyle = FormBorderStyle.FixedDialog,
                                         StartPosition = FormStartPosition.CenterScreen, MaximizeBox = false, MinimizeBox = false, AcceptButton = ok, CancelButton = cancel })
            {
                form.Controls.AddRange(new Control[] {
                    new Label { Text = "System:", Location = new Point(8, 15), AutoSize = true }, new Label { Text = system, Location = new Point(90, 15), AutoSize = true },
                    new Label { Text = "User ID:", Location = new Point(8, 41), AutoSize = true }, new Label { Text = "Password:", Location = new Point(8, 67), AutoSize = true },
                    user, password, ok, cancel });
                if (form.ShowDialog() != DialogResult.OK) throw new InvalidOperationException("The sign-on to " + system + " was cancelled.");
            }
            cwbSV_CreateErrHandle(out int errors);
            int rc = cwbCO_CreateSystem(system, out int handle);
            if (rc == 0) {
                cwbCO_SetUserIDEx(handle, user.Text);
                cwbCO_SetPassword(handle, password.Text);
                rc = cwbCO_Signon(handle, errors);
                cwbCO_DeleteSystem(handle);
            }
            var text = new StringBuilder(512);
            string message = rc != 0 && cwbSV_GetErrText(errors, text, text.Capacity, out _) == 0 ? text.ToString() : "";
            cwbSV_DeleteErrHandle(errors);
            // The host's message comes first: 003's Connect tells sign-on errors apart by its leading message id (CWBSY0002...).
            if (rc != 0) throw new InvalidOperationException(message != "" ? message : "Sign-on to " + system + " failed, return code " + rc + ".");
        }
    }
}
