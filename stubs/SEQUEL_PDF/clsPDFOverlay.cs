// Stands in for SEQUEL_PDF.clsPDFOverlay, the product's separate PDF overlay editor program: a plain dialog that edits the overlay declaration as text.
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace SEQUEL_PDF
{
    [ProgId("SEQUEL_PDF.clsPDFOverlay")]
    public class clsPDFOverlay
    {
        /// <summary>The overlay declaration and document properties being edited.</summary>
        public string psimagedata { get; set; } = "";

        /// <summary>Edits psimagedata for the object named; OK keeps the edit, Cancel the text as it was.</summary>
        public void OpenPDFOver(object connection, string library, string name, bool debugLogging)
        {
            using (Form editor = new Form { Text = "PDF Overlay - " + library + "/" + name, ClientSize = new Size(520, 300), StartPosition = FormStartPosition.CenterParent, ShowInTaskbar = false })
            {
                TextBox text = new TextBox { Dock = DockStyle.Fill, Multiline = true, ScrollBars = ScrollBars.Both, Text = psimagedata };
                FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 34, FlowDirection = FlowDirection.RightToLeft };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
                buttons.Controls.AddRange(new Control[] { cancel, ok });
                editor.Controls.Add(text);
                editor.Controls.Add(buttons);
                editor.AcceptButton = ok;
                editor.CancelButton = cancel;
                if (editor.ShowDialog() == DialogResult.OK)
                    psimagedata = text.Text;
            }
        }
    }
}
