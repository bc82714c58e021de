// Stands in for SEQUEL_Dashboard.Dashboard, the product's separate dashboard program: a plain window listing what the dashboard was given, which tells the caller through the connection when it closes.
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace SEQUEL_Dashboard
{
    /// <summary>
    /// A window with a bold title above a list: each add, load, error or script call stores a text
    /// entry under its key, where a later entry with the same key replaces the earlier one, and
    /// then relists all entries. Window locations are only kept per handle, and getwindowlocation
    /// returns an empty string for an unknown handle. Closing the window sets DashboardState to 2
    /// and then 0, marks it closed and, when myConnection is set, calls its designerNotify with
    /// CLOSING, the window handle and DASH.
    /// </summary>
    [ProgId("SEQUEL_Dashboard.Dashboard")]
    public class Dashboard
    {
        private readonly Form window = new Form { Text = "SEQUEL Dashboard", ClientSize = new Size(560, 360) };
        private readonly Label title = new Label { Dock = DockStyle.Top, Height = 24, Font = new Font(FontFamily.GenericSansSerif, 11f, FontStyle.Bold) };
        private readonly ListBox contents = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        private readonly Dictionary<string, string> items = new Dictionary<string, string>();
        private readonly Dictionary<int, string> locations = new Dictionary<int, string>();
        private readonly int handle;

        public Dashboard()
        {
            window.Controls.Add(contents);
            window.Controls.Add(title);
            window.FormClosing += (sender, e) => DashboardState = 2;
            window.FormClosed += (sender, e) =>
            {
                DashboardState = 0;
                closed = true;
                if (myConnection != null)
                    Interaction.CallByName(myConnection, "designerNotify", CallType.Method, "CLOSING", handle, null, null, null, null, "DASH");
            };
            handle = window.Handle.ToInt32();
        }

        /// <summary>0 closed, 1 open, 2 closing.</summary>
        public int DashboardState { get; private set; } = 1;

        public bool closed { get; private set; }

        public int hwnd => handle;

        /// <summary>The connection the dashboard reports its events through.</summary>
        public object myConnection { get; set; }

        public object promptObj { get; set; }
        public bool designMode { get; set; }
        public string galrinorFileName { get; set; } = "";

        public string dashboardTitle
        {
            get { return title.Text; }
            set { title.Text = value; }
        }

        public string caption
        {
            get { return window.Text; }
            set { window.Text = value; }
        }

        public void SetupNewDashboard()
        {
            designMode = true;
            window.Show();
        }

        public void setupReadOnlyDashboard(bool hideMaximize = false)
        {
            designMode = false;
            window.MaximizeBox = !hideMaximize;
        }

        public void showDashboard()
        {
            window.Show();
        }

        public void openDashboard(string galrinorToOpen = "", string RepositoryFilePath = "", string RepositoryFileName = "")
        {
            dashboardTitle = galrinorToOpen + (string.IsNullOrEmpty(RepositoryFileName) ? "" : " (" + RepositoryFilePath + "/" + RepositoryFileName + ")");
            window.Show();
        }

        /// <summary>The stand-in shows each window's entry as soon as it comes.</summary>
        public void doneLoadingGALRINOR()
        {
        }

        public void addObject(Form Window, int hWnd, string Key = "", int order = 0, int loadOrder = 0)
        {
            Show(hWnd.ToString(), "View: " + Window.Text + " " + Key);
        }

        public void removeObject(Form window, int hWnd = 0)
        {
            items.Remove(hWnd.ToString());
            Show(null, null);
        }

        public void addURL(string sURL = "", string windowLocation = "", string Key = "", int order = 0, long RefreshRate = 0, int loadOrder = 0)
        {
            Show(Key, "Web page: " + sURL);
        }

        public void addProgram(string sCmd = "", string windowLocation = "", string Key = "", int order = 0, int loadOrder = 0)
        {
            Show(Key, "Program: " + sCmd);
        }

        public void addExcel(string sCmd = "", string windowLocation = "", string Key = "", int order = 0, int loadOrder = 0)
        {
            Show(Key, "Excel: " + sCmd);
        }

        public void loadcontrol(string ctrlName)
        {
            Show(ctrlName, "Control: " + ctrlName);
        }

        public void showWindowLoading(string strloc, string Key)
        {
            Show(Key, "Loading " + strloc);
        }

        public void showWindowLoadingError(string strerr, string Key)
        {
            Show(Key, "Error: " + strerr);
        }

        public void scriptCompleted(string scriptName)
        {
            Show(scriptName, "Script ended: " + scriptName);
        }

        public void SetWindowLoc(string sLocStr, int hWnd = 0)
        {
            locations[hWnd] = sLocStr;
        }

        public string getwindowlocation(int hWnd)
        {
            string location;
            return locations.TryGetValue(hWnd, out location) ? location : "";
        }

        /// <summary>The colour as an OLE colour number.</summary>
        public void setBackcolor(string colorVal)
        {
            contents.BackColor = ColorTranslator.FromOle((int)Conversion.Val(colorVal));
        }

        // The stand-in lists its windows instead of laying them out, and holds no views of its own to link,
        // refresh or feed to gauges: these have nothing to do here.
        public void adjustSize()
        {
        }

        public void updateDAshboardSize(bool loading = false)
        {
        }

        public void showWindowLocations()
        {
        }

        public void saveWindowOrder(int hWnd, string Name, string galrinorFile, bool saveLoadOrder = false)
        {
        }

        public void dataChangedEvent(string newVal)
        {
        }

        public void viewSelectionChanged(string newVal)
        {
        }

        public void RefreshViewsAfterReprompt()
        {
        }

        public void parseparmscomplete(bool processingScript)
        {
        }

        public void gaugevaluerequested(object gauge, object keyType, string ValueKey, string Value)
        {
        }

        public void gaugeWizardFinished(bool Cancel, int formHandle)
        {
        }

        public void gaugeMouseDown(int formHandle, short button, float x, float y)
        {
        }

        public void gaugeMouseMove(int formHandle, short button, float x, float y)
        {
        }

        public void gaugeMouseUp(int formHandle, short button, float x, float y)
        {
        }

        /// <summary>Sets the entry under key (none when key is null) and lists the entries.</summary>
        private void Show(string key, string entry)
        {
            if (key != null)
                items[key] = entry;
            contents.DataSource = items.Values.ToList();
        }
    }
}
