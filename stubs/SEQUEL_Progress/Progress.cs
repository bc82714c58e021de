// Stands in for SEQUEL_Progress.Progress, the product's separate progress window program: a plain window with the message, an estimated-time bar and a chosen animation file.
using System;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace SEQUEL_Progress
{
    [ProgId("SEQUEL_Progress.Progress")]
    public class Progress
    {
        private readonly Form window = new Form
        {
            FormBorderStyle = FormBorderStyle.FixedToolWindow,
            ShowInTaskbar = false,
            StartPosition = FormStartPosition.CenterScreen,
            ClientSize = new Size(340, 84)
        };
        private readonly Label message = new Label { Location = new Point(12, 10), Size = new Size(316, 32) };
        private readonly ProgressBar bar = new ProgressBar { Location = new Point(12, 46), Size = new Size(316, 14) };
        private readonly Label animation = new Label { Location = new Point(12, 64), Size = new Size(316, 16) };
        private readonly System.Windows.Forms.Timer clock = new System.Windows.Forms.Timer { Interval = 100 };
        private DateTime started;
        private string aviFile = "";

        public Progress()
        {
            window.Controls.AddRange(new Control[] { message, bar, animation });
            clock.Tick += (sender, e) => bar.Value = Math.Min(bar.Maximum, (int)((DateTime.Now - started).TotalMilliseconds / 100));
            // The window runs on a thread of its own, as in a program of its own, so the caller's application
            // counts it not among its forms and ends when its own forms have closed.
            var created = new ManualResetEvent(false);
            var loop = new Thread(() => { IntPtr handle = window.Handle; created.Set(); Application.Run(); }) { IsBackground = true };
            loop.SetApartmentState(ApartmentState.STA);
            loop.Start();
            created.WaitOne();
        }

        /// <summary>Id of the process the window works for.</summary>
        public int hostPID { get; set; }

        public bool Visible => window.Visible;

        /// <summary>
        /// Shows the message over the window with the handle given; with showBar the bar fills over estTime seconds,
        /// or runs on when there is no estimate.
        /// </summary>
        public void Show(string msg, string title, bool showBar = false, int estTime = 0, int hwndOwner = 0)
        {
            window.Invoke((MethodInvoker)(() => ShowOnLoop(msg, title, showBar, estTime, hwndOwner)));
        }

        private void ShowOnLoop(string msg, string title, bool showBar, int estTime, int hwndOwner)
        {
            message.Text = msg;
            window.Text = title;
            bar.Visible = showBar;
            bar.Style = estTime > 0 ? ProgressBarStyle.Continuous : ProgressBarStyle.Marquee;
            bar.Maximum = Math.Max(1, estTime * 10);
            bar.Value = 0;
            started = DateTime.Now;
            clock.Enabled = showBar && estTime > 0;
            if (!window.Visible)
                window.Show(Control.FromHandle(new IntPtr(hwndOwner)));
            window.Refresh();
        }

        public void Hide()
        {
            window.Invoke((MethodInvoker)(() => { clock.Enabled = false; window.Hide(); }));
        }

        /// <summary>Lets the user pick the animation (an .avi file) the window names.</summary>
        public void changeAVI()
        {
            window.Invoke((MethodInvoker)ChooseAVI);
        }

        private void ChooseAVI()
        {
            using (OpenFileDialog dialog = new OpenFileDialog { Filter = "Animations (*.avi)|*.avi", FileName = aviFile })
            {
                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    aviFile = dialog.FileName;
                    animation.Text = Path.GetFileName(aviFile);
                }
            }
        }
    }
}
