// Stands in for SEQUEL_Design.designer, the product's separate designer program (views, reports, tables, scripts): a plain window naming each design asked for, which tells the caller through the connection when it closes.
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace SEQUEL_Design
{
    [ProgId("SEQUEL_Design.designer")]
    public class designer
    {
        private Form window;
        private Label designs;
        private int handle;

        // What the caller hands over before it asks for a design.
        public bool ParseLocal_ { get; set; }
        public string CurrentVersion_ { get; set; }
        public bool gbClientAccessLevelOK_ { get; set; }
        public short ClientAccessVersion_ { get; set; }
        public bool appTaskVisible_ { get; set; }
        public bool ignoreJobLogMsg_ { get; set; }

        /// <summary>The connection the designer works on and reports its events through.</summary>
        public object CurrentConnection_ { get; set; }

        // What the caller knows of the report being designed.
        public string rptTitle { get; set; }
        public short rptLength { get; set; }
        public short rptWidth { get; set; }
        public short rptLPI { get; set; }
        public short rptCPI { get; set; }
        public bool reportChanged { get; set; }
        public bool clientReportChanged { get; set; }
        public bool tableChanged { get; set; }
        public bool changeFlagViewAttr { get; set; }

        /// <summary>The narrowest the report may be: its longest line.</summary>
        public short getMinWidth => rptWidth;

        /// <summary>The object being designed, when the caller handed one over.</summary>
        public object dsnViewObj { get; private set; }

        /// <summary>The stand-in runs no scripts.</summary>
        public bool scriptrunning => false;

        /// <summary>The stand-in's window has no tabs.</summary>
        public short designTab => 0;

        public int hwnd => window == null ? 0 : handle;

        public void SetupNewView(object Con, object templateObject = null, object objType = null, bool CalledFromExplorer = true, bool skipTemplateWizard = false)
        {
            dsnViewObj = templateObject;
            Open(templateObject == null ? "New view (" + objType + ")" : "New view from template " + Describe(templateObject));
        }

        public void SetupNewTable(object Con, object baseObject = null)
        {
            SetupNew("table", baseObject);
        }

        public void SetupNewReport(object Con, object baseObject = null)
        {
            SetupNew("report", baseObject);
        }

        public void SetupNewClientReport(object Con, object baseObject = null)
        {
            SetupNew("client report", baseObject);
        }

        public void SetupNewClientTable(object Con, object baseObject = null)
        {
            SetupNew("client table", baseObject);
        }

        public void SetupNewscript(object Con, bool IsScriptView)
        {
            dsnViewObj = null;
            Open(IsScriptView ? "New script view" : "New script");
        }

        public void editSEQUELobject(string edtSys, string edtLib, string edtObj, bool ckCurrentObject = false, bool Underlying = false, string repName = "", string repFilePath = "", string repFilename = "")
        {
            dsnViewObj = null;
            Open("Edit " + edtLib + "/" + edtObj + " on " + edtSys + (Underlying ? " (underlying object)" : "") + (string.IsNullOrEmpty(repName) ? "" : " from repository " + repName + " " + repFilePath + "/" + repFilename));
        }

        public void EditSequelObjectFromParse(object obj)
        {
            dsnViewObj = obj;
            Open("Edit " + Describe(obj));
        }

        public void EditSequelScriptFromParse(object obj)
        {
            dsnViewObj = obj;
            Open("Edit script " + Describe(obj));
        }

        /// <summary>The stand-in cannot run the script, so it reports the script's abnormal end at once.</summary>
        public void RunSequelScript(string edtSys, string edtLib, string edtObj, object scriptObj, bool ckCurrentObject = false)
        {
            Notify("SCRIPTABEND", scriptObj, null, null, null, "SCRIPT");
        }

        /// <summary>Notes the server's new syntax in the window, when it is open.</summary>
        public void changeServerSyntax(string server, string syntax)
        {
            if (window != null)
                designs.Text += "Syntax of " + server + ": " + syntax + "\n";
        }

        public void showReport()
        {
            if (window != null)
                window.Activate();
        }

        /// <summary>The stand-in shows no file lists to update.</summary>
        public void UpdateAllFileBoxes(short showFileFlags_, short sortFileFlags_, short FileQualifier_)
        {
        }

        /// <summary>The stand-in shows no file lists to update.</summary>
        public void updateFileQualifiers()
        {
        }

        /// <summary>The stand-in builds no SQL to update.</summary>
        public void updateSQLfromObjAtr(object obj, short jtype)
        {
        }

        /// <summary>True: the stand-in holds no unsaved design.</summary>
        public bool checkCurrentDesignObject()
        {
            return true;
        }

        /// <summary>True: the stand-in holds no unsaved script.</summary>
        public bool checkCurrentDesignScript()
        {
            return true;
        }

        /// <summary>The stand-in's window does not wait for the options dialog.</summary>
        public void finishedShowingViewPointOptions()
        {
        }

        private void SetupNew(string kind, object baseObject)
        {
            dsnViewObj = baseObject;
            Open("New " + kind + (baseObject == null ? "" : " over " + Describe(baseObject)));
        }

        private static string Describe(object obj)
        {
            return Interaction.CallByName(obj, "ObjectLibrary", CallType.Get) + "/" + Interaction.CallByName(obj, "ObjectName", CallType.Get);
        }

        /// <summary>Shows the window with the design asked for added to it.</summary>
        private void Open(string design)
        {
            if (window == null)
            {
                designs = new Label { Dock = DockStyle.Fill, Padding = new Padding(8) };
                window = new Form { Text = "SEQUEL Designer", ClientSize = new Size(480, 240) };
                window.Controls.Add(designs);
                window.FormClosed += (sender, e) =>
                {
                    Notify("CLOSE", null, null, null, null, null);
                    window = null;
                };
                handle = window.Handle.ToInt32();
            }
            designs.Text += design + "\n";
            window.Show();
            window.Activate();
        }

        /// <summary>Raises a designer event on the connection, as the designer program does.</summary>
        private void Notify(string eventName, object data1, object data2, object data3, object data4, object data5)
        {
            if (CurrentConnection_ != null)
                Interaction.CallByName(CurrentConnection_, "designerNotify", CallType.Method, eventName, hwnd, data1, data2, data3, data4, data5);
        }
    }
}
