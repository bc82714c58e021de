/*
 * Lists the dashboard's SEQUEL object components with check boxes, and the controller's configured
 * systems in a drop-down. On OK, each checked object whose system differs is moved to the chosen
 * system. LoadComponents must run first: it stores the controller that cmdOk_Click later uses to
 * check, per object, that its library and name exist on the target system. Objects that fail the
 * check get a warning and stay where they are. ObjectsChangedFlag records whether any object
 * moved.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using SEQUEL.Dashboard.Components;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// Moves the dashboard's SEQUEL objects to another configured system. Only objects that exist
    /// on the chosen system are moved; ObjectsChangedFlag tells the caller to reload the
    /// dashboard so they show from there.
    /// </summary>
    internal class frmChangeSystem : Form
    {
        /// <summary>
        /// Set only by LoadComponents, and null until then.
        /// </summary>
        private DashboardController _controller;
        private readonly CheckedListBox lstObjects;
        private readonly ComboBox cboSystem;
        private readonly Button cmdOk;

        public frmChangeSystem()
        {
            Label lblObjects = new Label();
            lblObjects.Text = "SEQUEL objects to change:";
            lblObjects.Location = new Point(12, 12);
            lblObjects.AutoSize = true;

            lstObjects = new CheckedListBox();
            lstObjects.Location = new Point(12, 32);
            lstObjects.Size = new Size(376, 124);
            lstObjects.CheckOnClick = true;

            Label lblSystem = new Label();
            lblSystem.Text = "New system:";
            lblSystem.Location = new Point(12, 170);
            lblSystem.AutoSize = true;

            cboSystem = new ComboBox();
            cboSystem.DropDownStyle = ComboBoxStyle.DropDownList;
            cboSystem.Location = new Point(100, 166);
            cboSystem.Width = 288;

            cmdOk = new Button();
            cmdOk.Text = "OK";
            cmdOk.Location = new Point(232, 204);
            // This button has no DialogResult; cmdOk_Click sets it itself after working through
            // every checked object.
            cmdOk.Click += cmdOk_Click;

            Button cmdCancel = new Button();
            cmdCancel.Text = "Cancel";
            cmdCancel.Location = new Point(313, 204);
            cmdCancel.DialogResult = DialogResult.Cancel;

            Text = "Change System";
            ClientSize = new Size(400, 240);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            AcceptButton = cmdOk;
            CancelButton = cmdCancel;
            Controls.AddRange(new Control[] { lblObjects, lstObjects, lblSystem, cboSystem, cmdOk, cmdCancel });
        }

        /// <summary>
        /// True when at least one object was moved to another system.
        /// </summary>
        internal bool ObjectsChangedFlag { get; private set; }

        /// <summary>
        /// Lists the dashboard's SEQUEL objects, all checked, or only the given one, and the
        /// configured systems, starting at the first object's system.
        /// </summary>
        internal void LoadComponents(DashboardController controller, SequelObjectUi only = null)
        {
            _controller = controller;
            foreach (BaseComponent comp in controller.DashboardObject.Components)
            {
                if (comp.Type == ComponentType.SequelObject && (only == null || comp == only))
                {
                    // Each object is added already checked; when only is given, the list holds at
                    // most that one object.
                    lstObjects.Items.Add(new ObjectItem((SequelObjectUi)comp), true);
                }
            }
            foreach (string system in controller.ConfiguredSystems)
            {
                cboSystem.Items.Add(system);
            }
            if (lstObjects.Items.Count > 0)
            {
                // Selects the first object's system when the drop-down has an entry equal to it;
                // otherwise nothing is selected, and the next step falls back to the first system.
                cboSystem.SelectedItem = ((ObjectItem)lstObjects.Items[0]).Object.SequelObjectSystem;
            }
            if (cboSystem.SelectedIndex < 0 && cboSystem.Items.Count > 0)
            {
                cboSystem.SelectedIndex = 0;
            }
            // With both lists non-empty a system is always selected here, so cmdOk_Click can cast
            // SelectedItem without a null check.
            cmdOk.Enabled = lstObjects.Items.Count > 0 && cboSystem.Items.Count > 0;
        }

        private void cmdOk_Click(object sender, EventArgs e)
        {
            string system = (string)cboSystem.SelectedItem;
            foreach (ObjectItem item in lstObjects.CheckedItems)
            {
                SequelObjectUi obj = item.Object;
                // Case is ignored, so an object on "sys1" is left alone when "SYS1" is chosen.
                if (string.Equals(obj.SequelObjectSystem, system, StringComparison.OrdinalIgnoreCase))
                {
                    continue;
                }
                string rtnMsg = "";
                if (!_controller.ValidateSequelObjectExists(system, obj.SequelObjectLibrary, obj.SequelObjectName, ref rtnMsg))
                {
                    // An empty message after a failed check means the controller gave no reason,
                    // so one is built from the library, name and system.
                    if (rtnMsg == "")
                    {
                        rtnMsg = "SEQUEL object " + obj.SequelObjectLibrary + "/" + obj.SequelObjectName + " was not found on system " + system + ".";
                    }
                    MessageBox.Show(this, rtnMsg, "Change System", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    continue;
                }
                obj.SequelObjectSystem = system;
                // Set only after a real move; skipped and failed objects leave it as it was.
                ObjectsChangedFlag = true;
            }
            // Closes with OK even when nothing moved; ObjectSystemEditor looks at
            // ObjectsChangedFlag, not at this result.
            DialogResult = DialogResult.OK;
        }

        private class ObjectItem
        {
            internal readonly SequelObjectUi Object;

            internal ObjectItem(SequelObjectUi obj)
            {
                Object = obj;
            }

            public override string ToString()
            {
                // This text is what the checked list shows for the item, as system/library/name.
                return Object.SequelObjectSystem + "/" + Object.SequelObjectLibrary + "/" + Object.SequelObjectName;
            }
        }
    }
}
