using System.Drawing;
using System.Windows.Forms;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// The frame of an embedded SEQUEL object: a title line with the object's window text over
    /// the panel that holds the object's window.
    /// </summary>
    internal class PanelWithTitle : Panel
    {
        internal readonly Label lblTitle;
        internal readonly Panel pnlMain;

        public PanelWithTitle()
        {
            lblTitle = new Label();
            lblTitle.AutoSize = false;
            lblTitle.Dock = DockStyle.Top;
            lblTitle.Height = 20;
            lblTitle.TextAlign = ContentAlignment.MiddleLeft;
            lblTitle.BackColor = SystemColors.ActiveCaption;
            lblTitle.ForeColor = SystemColors.ActiveCaptionText;

            pnlMain = new Panel();
            pnlMain.Location = new Point(0, lblTitle.Height);
            pnlMain.Dock = DockStyle.Fill;

            // The filling panel goes in first, so docking leaves the title line above it.
            Controls.Add(pnlMain);
            Controls.Add(lblTitle);
        }
    }
}
