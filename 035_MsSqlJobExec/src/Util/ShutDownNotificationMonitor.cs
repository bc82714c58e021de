using System;
using System.Threading;
using System.Security.AccessControl;

using MsSqlJobExec.Common;
namespace MsSqlJobExec.Util
{
    internal static class ShutDownNotificationMonitor
    {
        private static Thread _monitorThread;
        private static string _shutdownObjectUniqueId;

        public static void Start(string shutdownObjectUid)
        {
            if (string.IsNullOrEmpty(shutdownObjectUid))
            {
                Console.WriteLine("No flag value received from server. Signal monitoring cancelled.");
                return;
            }

            Console.WriteLine("Initiating polling for flag value: " + shutdownObjectUid);

            _shutdownObjectUniqueId = shutdownObjectUid;

            _monitorThread = new Thread(Run)
                          {
                              IsBackground = true
                          };
            _monitorThread.Start();
            // It will exit when the Execute() method is done
        }

        private static void Run()
        {
            while (AppConsts.KeepRunning)
            {
                // Poll every [n] milliseconds to see if the flag is there - Mutex object that doesn't actually exist.
                Thread.Sleep(AppConsts.ShutdownPollingInterval);

                try
                {
                    // If it succeeds, we know we've got the flag for termination - we don't actually need the object
                    Mutex.OpenExisting(_shutdownObjectUniqueId, MutexRights.ReadPermissions);
                }
                catch (WaitHandleCannotBeOpenedException)
                {
                    continue;
                }
                catch (UnauthorizedAccessException)
                {
                    Console.Write("X - "); // the flag exists, even though it cannot be opened
                }

                break;
            }

            Console.WriteLine("Received exit signal via flag: " + _shutdownObjectUniqueId);

            AppConsts.KeepRunning = false;

            AppLogic.StopJob();
        }
    }
}
