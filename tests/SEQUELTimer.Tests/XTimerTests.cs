using System.Diagnostics;
using System.Threading;
using System.Windows.Forms;
using SEQUEL_Timer;
using Xunit;

namespace SEQUELTimer.Tests
{
    // Runs under xvfb: the timer ticks through the Windows Forms message loop, pumped here.
    public class XTimerTests
    {
        private static void Pump(int milliseconds)
        {
            var watch = Stopwatch.StartNew();
            while (watch.ElapsedMilliseconds < milliseconds)
            {
                Application.DoEvents();
                Thread.Sleep(5);
            }
        }

        [Fact]
        public void EnabledTimerRaisesTickAfterIntervalWithItself()
        {
            // Created as 030's cDashboard does; the handler switches it off as every caller does.
            XTimer timer = new XTimer();
            var ticks = 0;
            long elapsed = 0;
            string filter = null;
            var watch = Stopwatch.StartNew();
            timer.Tick += (ref XTimer t) => { t.Enabled = false; ticks++; elapsed = watch.ElapsedMilliseconds; filter = t.Filter; };
            timer.Filter = "ProcessDashboardObject";
            timer.Interval = 100;
            timer.Enabled = true;

            Pump(600);

            Assert.Equal(1, ticks);
            Assert.True(elapsed >= 90, "ticked after " + elapsed + " ms");
            Assert.Equal("ProcessDashboardObject", filter);
        }

        [Fact]
        public void DisabledTimerRaisesNoTick()
        {
            // Created as 003's SEQUELoption does.
            XTimer timer = new XTimerClass();
            var ticks = 0;
            timer.Tick += (ref XTimer t) => ticks++;
            timer.Interval = 10;

            Pump(200);

            Assert.Equal(0, ticks);
        }
    }
}
