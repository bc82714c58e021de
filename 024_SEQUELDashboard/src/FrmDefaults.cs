/*
 * Shows a fixed-size dialog seeded from a DashboardDefaults value. The workspace color lives in
 * the color button's BackColor, snap-to-grid in a check box and grid spacing in a 3–99 spinner.
 * The color button opens a ColorDialog that only changes that BackColor. OK's click handler then
 * copies all three control values into _defaults, while Cancel closes without touching it.
 * chkApplyToDashboard is not saved anywhere here; the caller reads it after the dialog closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// Edits the defaults new dashboards start with. OK writes them back into the defaults it was
    /// given; chkApplyToDashboard tells the caller to apply them to the open dashboard too.
    /// </summary>
    internal class FrmDefaults : Form
    {
        private readonly DashboardDefaults _defaults;
        private readonly Button cmdWorkspaceColor;
        private readonly CheckBox chkSnapToGrid;
        private readonly NumericUpDown numGridSpacing;
        internal readonly CheckBox chkApplyToDashboard;

        public FrmDefaults(ref DashboardDefaults defaults)
        {
            _defaults = defaults;

            Label lblColor = new Label();
            lblColor.Text = "Workspace color:";
            lblColor.Location = new Point(12, 17);
            lblColor.AutoSize = true;

            cmdWorkspaceColor = new Button();
            cmdWorkspaceColor.Location = new Point(130, 12);
            cmdWorkspaceColor.Size = new Size(60, 23);
            // The button's BackColor is both the swatch and the only store of the chosen color;
            // cmdOk_Click reads it back from there.
            cmdWorkspaceColor.BackColor = defaults.WorkspaceColor;
            cmdWorkspaceColor.Click += cmdWorkspaceColor_Click;

            chkSnapToGrid = new CheckBox();
            chkSnapToGrid.Text = "Snap to grid";
            chkSnapToGrid.Location = new Point(12, 46);
            chkSnapToGrid.AutoSize = true;
            chkSnapToGrid.Checked = defaults.SnapToGrid;

            Label lblSpacing = new Label();
            lblSpacing.Text = "Grid spacing:";
            lblSpacing.Location = new Point(12, 79);
            lblSpacing.AutoSize = true;

            numGridSpacing = new NumericUpDown();
            numGridSpacing.Location = new Point(130, 76);
            numGridSpacing.Width = 60;
            numGridSpacing.Minimum = 3;
            numGridSpacing.Maximum = 99;
            // Minimum and Maximum are set first and the stored value is clamped, because
            // NumericUpDown throws when Value falls outside its range; a saved spacing of 2 shows
            // as 3, and 150 shows as 99.
            numGridSpacing.Value = Math.Max(3, Math.Min(99, defaults.GridSpacing));

            chkApplyToDashboard = new CheckBox();
            chkApplyToDashboard.Text = "Apply to this dashboard";
            chkApplyToDashboard.Location = new Point(12, 110);
            chkApplyToDashboard.AutoSize = true;

            Button cmdOk = new Button();
            cmdOk.Text = "OK";
            cmdOk.Location = new Point(72, 144);
            // This DialogResult closes the dialog with OK once cmdOk_Click has copied the values.
            cmdOk.DialogResult = DialogResult.OK;
            cmdOk.Click += cmdOk_Click;

            Button cmdCancel = new Button();
            cmdCancel.Text = "Cancel";
            cmdCancel.Location = new Point(153, 144);
            cmdCancel.DialogResult = DialogResult.Cancel;

            Text = "Dashboard Defaults";
            ClientSize = new Size(240, 180);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            AcceptButton = cmdOk;
            CancelButton = cmdCancel;
            Controls.AddRange(new Control[] { lblColor, cmdWorkspaceColor, chkSnapToGrid, lblSpacing, numGridSpacing, chkApplyToDashboard, cmdOk, cmdCancel });
        }

        private void cmdWorkspaceColor_Click(object sender, EventArgs e)
        {
            using (ColorDialog dlg = new ColorDialog())
            {
                // The color dialog starts from the current swatch, and cancelling it keeps the old
                // color.
                dlg.Color = cmdWorkspaceColor.BackColor;
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    cmdWorkspaceColor.BackColor = dlg.Color;
                }
            }
        }

        private void cmdOk_Click(object sender, EventArgs e)
        {
            _defaults.WorkspaceColor = cmdWorkspaceColor.BackColor;
            _defaults.SnapToGrid = chkSnapToGrid.Checked;
            // The spinner holds a decimal between 3 and 99, so the cast to int loses nothing.
            _defaults.GridSpacing = (int)numGridSpacing.Value;
        }
    }
}
