// Stands in for WinProgressDialog (the Windows shell's progress dialog for file operations): a plain progress window with a Cancel button.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace WinProgressDialog
{
    public class ProgressDialog : IDisposable
    {
        public enum StandardProgressAnimations
        {
            animCopyFile,
            animDeleteFile,
            animMoveFile
        }

        private readonly Form window = new Form
        {
            FormBorderStyle = FormBorderStyle.FixedDialog,
            ControlBox = false,
            ShowInTaskbar = false,
            StartPosition = FormStartPosition.CenterParent,
            ClientSize = new Size(380, 110)
        };
        private readonly Label action = new Label { Location = new Point(12, 10), Size = new Size(356, 18) };
        private readonly Label line = new Label { Location = new Point(12, 30), Size = new Size(356, 18), AutoEllipsis = true };
        private readonly ProgressBar bar = new ProgressBar { Location = new Point(12, 52), Size = new Size(356, 16) };
        private readonly Button cancel = new Button { Text = "Cancel", Location = new Point(293, 76), Size = new Size(75, 24) };
        private bool cancelled;

        public ProgressDialog()
        {
            window.Controls.AddRange(new Control[] { action, line, bar, cancel });
            cancel.Click += (sender, e) => { cancelled = true; cancel.Enabled = false; };
        }

        /// <summary>Sets the title, the line of text and the kind of operation shown.</summary>
        public void SetupDialog(string title, string text, StandardProgressAnimations animation)
        {
            window.Text = title;
            line.Text = text;
            action.Text = animation == StandardProgressAnimations.animMoveFile ? "Moving..." : animation == StandardProgressAnimations.animDeleteFile ? "Deleting..." : "Copying...";
        }

        /// <summary>Shows the window over the window with the handle given, counting up to max.</summary>
        public void Show(int hwndParent, string title, string text, int max)
        {
            window.Text = title;
            line.Text = text;
            bar.Maximum = Math.Max(0, max);
            cancelled = false;
            window.Show(Control.FromHandle(new IntPtr(hwndParent)));
            window.Refresh();
        }

        /// <summary>Moves the bar to current and shows the text; True once the user has asked to cancel.</summary>
        public bool UpdateProgress(int current, string text)
        {
            bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, current));
            line.Text = text;
            window.Refresh();
            return cancelled;
        }

        public void Dispose()
        {
            window.Dispose();
        }
    }
}
