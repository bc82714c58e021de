using System;
using System.Diagnostics;
using System.Text;
using Xunit;

namespace MsSqlJobExec.Tests
{
    // 035 started as the agent starts it: one argument, base64 of lines " -<letter> <value>".
    // These paths end before any SQL Server is reached. The exe runs beside its references (no shadow copy).
    public class StartTests
    {
        [Theory]
        [InlineData(" -u sa\n -p pw\n -x 1234\n -z ABC", "Job name must be specified!")]
        [InlineData(" -j Nightly\n -u sa\n -p pw\n -x 1234\n -z BADHASH", "Security hash calculation failed.")]
        [InlineData(" -h ", "MsSqlJobExec could not run because an error occurred:")]
        public void RefusedStartExitsWithTwoAndTheFailureLine(string lines, string failureLine)
        {
            AssertRefused(Convert.ToBase64String(Encoding.UTF8.GetBytes(lines)), failureLine);
        }

        // An argument that does not decode fails before the job command exists; its reason is printed.
        [Fact]
        public void UndecodableArgumentExitsWithTwoAndItsReason()
        {
            AssertRefused("not-base64!", "The input is not a valid Base-64 string");
        }

        private static void AssertRefused(string argument, string failureLine)
        {
            var start = new ProcessStartInfo(typeof(Program).Assembly.Location, argument)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true
            };
            using (var process = Process.Start(start))
            {
                var output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();

                Assert.Equal(2, process.ExitCode);
                Assert.Contains(failureLine, output);
            }
        }
    }
}
