// Stands in for SEQUEL_Progress, the product's separate progress window program: a plain window with the message, an
// estimated-time bar and a chosen animation file. The program runs as a process of its own; its class Progress, made
// by CreateObject in the host, starts it once and hands it each call as a line on its standard input, then waits for
// the line that tells the call is done.
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace SEQUEL_Progress
{
    [ProgId("SEQUEL_Progress.Progress")]
    public class Progress
    {
        private Process program;
        private bool visible;

        /// <summary>Id of the process the window works for; the program ends when that process ends.</summary>
        public int hostPID { get; set; }

        /// <summary>What was last asked: shown or hidden.</summary>
        public bool Visible => visible;

        /// <summary>
        /// Shows the message over the window with the handle given; with showBar the bar fills over estTime seconds,
        /// or runs on when there is no estimate.
        /// </summary>
        public void Show(string msg, string title, bool showBar = false, int estTime = 0, int hwndOwner = 0)
        {
            Send("show", msg, title, showBar.ToString(), estTime.ToString());
            visible = true;
        }

        public void Hide()
        {
            if (program != null && !program.HasExited)
                Send("hide");
            visible = false;
        }

        /// <summary>Lets the user pick the animation (an .avi file) the window names; returns once the user has answered.</summary>
        public void changeAVI()
        {
            Send("avi");
        }

        private void Send(string verb, params string[] values)
        {
            if (program == null || program.HasExited)
            {
                ProcessStartInfo start = new ProcessStartInfo(typeof(Progress).Assembly.Location, hostPID.ToString())
                {
                    UseShellExecute = false,
                    RedirectStandardInput = true,
                    RedirectStandardOutput = true
                };
                program = Process.Start(start);
            }
            program.StandardInput.WriteLine(string.Join(" ", new[] { verb }.Concat(values.Select(Encode))));
            program.StandardInput.Flush();
            program.StandardOutput.ReadLine();
        }

        internal static string Encode(string value) => Convert.ToBase64String(Encoding.UTF8.GetBytes(value ?? ""));

        internal static string Decode(string value) => Encoding.UTF8.GetString(Convert.FromBase64String(value));
    }

    /// <summary>The program: one window on its one thread, driven by the lines its host writes.</summary>
    internal static class Program
    {
        // A plain fixed window: Mono gives a tool window its root window as group leader, so the window manager would
        // keep it over every window of every Mono program, the sign-on that follows it among them.
        private static readonly Form window = new Form
        {
            FormBorderStyle = FormBorderStyle.FixedSingle,
            MinimizeBox = false,
            MaximizeBox = false,
            ShowInTaskbar = false,
            StartPosition = FormStartPosition.CenterScreen,
            ClientSize = new Size(340, 84)
        };
        private static readonly Label message = new Label { Location = new Point(12, 10), Size = new Size(316, 32) };
        private static readonly ProgressBar bar = new ProgressBar { Location = new Point(12, 46), Size = new Size(316, 14) };
        private static readonly Label animation = new Label { Location = new Point(12, 64), Size = new Size(316, 16) };
        private static readonly System.Windows.Forms.Timer clock = new System.Windows.Forms.Timer { Interval = 100 };
        private static DateTime started;
        private static string aviFile = "";

        [STAThread]
        private static void Main(string[] args)
        {
            int host = args.Length > 0 ? int.Parse(args[0]) : 0;
            window.Controls.AddRange(new Control[] { message, bar, animation });
            clock.Tick += (sender, e) => bar.Value = Math.Min(bar.Maximum, (int)((DateTime.Now - started).TotalMilliseconds / 100));
            // Asking for the handle makes the window now, so the reader's Invoke has a window to go to before the first Show.
            IntPtr handle = window.Handle;
            System.Windows.Forms.Timer watch = new System.Windows.Forms.Timer { Interval = 1000, Enabled = host > 0 };
            watch.Tick += (sender, e) =>
            {
                if (!HostRuns(host))
                    Application.Exit();
            };
            Thread reader = new Thread(() =>
            {
                string line;
                while ((line = Console.In.ReadLine()) != null)
                {
                    string[] parts = line.Split(' ');
                    window.Invoke((MethodInvoker)(() => Do(parts[0], parts.Skip(1).Select(Progress.Decode).ToArray())));
                    // The answer tells the host that the call is done.
                    Console.Out.WriteLine(Progress.Encode(aviFile));
                    Console.Out.Flush();
                }
                window.BeginInvoke((MethodInvoker)Application.Exit);
            }) { IsBackground = true };
            reader.Start();
            Application.Run();
        }

        private static bool HostRuns(int host)
        {
            try
            {
                return !Process.GetProcessById(host).HasExited;
            }
            catch (ArgumentException)
            {
                return false;
            }
        }

        private static void Do(string verb, string[] values)
        {
            switch (verb)
            {
                case "show":
                    Show(values[0], values[1], bool.Parse(values[2]), int.Parse(values[3]));
                    break;
                case "hide":
                    clock.Enabled = false;
                    window.Hide();
                    break;
                case "avi":
                    ChooseAVI();
                    break;
            }
        }

        // The host's window lives in the host's process, so it can be no owner here; the window shows centred on the screen.
        private static void Show(string msg, string title, bool showBar, int estTime)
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
                window.Show();
            window.Refresh();
        }

        private static void ChooseAVI()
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
