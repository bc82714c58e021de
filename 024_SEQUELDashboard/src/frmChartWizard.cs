using System;
using System.Drawing;
using System.Windows.Forms;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// Asks for the cells of an embedded SEQUEL view to chart. The dashboard fills in the
    /// selection as the user selects cells in the view; OK creates the chart from it.
    /// </summary>
    internal class frmChartWizard : Form
    {
        internal readonly TextBox txtSelection;
        internal readonly Button cmdOk;
        internal readonly Button cmdCancel;

        public frmChartWizard()
        {
            UserCancelled = true;

            Label lblInfo = new Label();
            lblInfo.Location = new Point(12, 12);
            lblInfo.Size = new Size(336, 44);
            lblInfo.Text = "Select the cells to chart in a SEQUEL view on the dashboard, then click OK.";

            Label lblSelection = new Label();
            lblSelection.Location = new Point(12, 62);
            lblSelection.AutoSize = true;
            lblSelection.Text = "Selection:";

            txtSelection = new TextBox();
            txtSelection.Location = new Point(80, 59);
            txtSelection.Width = 268;
            txtSelection.ReadOnly = true;
            txtSelection.TextChanged += txtSelection_TextChanged;

            cmdOk = new Button();
            cmdOk.Text = "OK";
            cmdOk.Location = new Point(192, 96);
            cmdOk.Enabled = false;

            cmdCancel = new Button();
            cmdCancel.Text = "Cancel";
            cmdCancel.Location = new Point(273, 96);
            cmdCancel.Click += cmdCancel_Click;

            Text = "Chart Wizard";
            ClientSize = new Size(360, 132);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            AcceptButton = cmdOk;
            CancelButton = cmdCancel;
            Controls.AddRange(new Control[] { lblInfo, lblSelection, txtSelection, cmdOk, cmdCancel });
        }

        /// <summary>
        /// Window handle of the view the selection was made in.
        /// </summary>
        internal int DatasourceWindowHandle { get; set; }

        /// <summary>
        /// True unless the chart was created; read when the wizard closes.
        /// </summary>
        internal bool UserCancelled { get; set; }

        private void txtSelection_TextChanged(object sender, EventArgs e)
        {
            cmdOk.Enabled = txtSelection.Text != "";
        }

        private void cmdCancel_Click(object sender, EventArgs e)
        {
            UserCancelled = true;
            Close();
        }
    }
}
