// Stands in for SEQUEL_AppBldr.SQLApp, the product's separate application builder program: a plain window naming the application, which tells the caller through the connection when it closes.
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace SEQUEL_AppBldr
{
    [ProgId("SEQUEL_AppBldr.SQLApp")]
    public class SQLApp
    {
        /// <summary>The application's definition; the stand-in builds none, so it holds only what it is given.</summary>
        public string AppDefinition { get; set; } = "";

        public void newSQLapp(object Con, bool debugLogging)
        {
            Open(Con, "New application");
        }

        public void OpenSQLApp(object Con, string objName, string objLibrary, bool debugLogging)
        {
            Open(Con, "Application " + objLibrary + "/" + objName);
        }

        public void ShowSQLappProperties(object Con, string objLibrary, string objName)
        {
            MessageBox.Show("Application " + objLibrary + "/" + objName, "Application Properties");
        }

        /// <summary>Shows the builder's window; closing it raises sqlAppEnd on the connection.</summary>
        private static void Open(object connection, string application)
        {
            Form window = new Form { Text = "SEQUEL Application Builder", ClientSize = new Size(420, 160) };
            window.Controls.Add(new Label { Dock = DockStyle.Fill, Padding = new Padding(8), Text = application });
            int handle = window.Handle.ToInt32();
            window.FormClosed += (sender, e) => Interaction.CallByName(connection, "sqlAppNotify", CallType.Method, "sqlAppEnd", handle);
            window.Show();
        }
    }
}
