// Stands in for System.Threading.Mutex with a name, as on Windows (kernel32 CreateMutex): Mono keeps named mutexes within one process; this one reaches the other processes through libkernel32.so.
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace WinApi
{
    public sealed class Mutex : IDisposable
    {
        private const int ERROR_ALREADY_EXISTS = 183;
        private int handle;

        [DllImport("kernel32", EntryPoint = "CreateMutexA", CharSet = CharSet.Ansi, SetLastError = true)]
        private static extern int CreateMutex(IntPtr attributes, bool initialOwner, string name);

        [DllImport("kernel32", EntryPoint = "ReleaseMutex", SetLastError = true)]
        private static extern bool Release(int mutex);

        [DllImport("kernel32", SetLastError = true)]
        private static extern bool CloseHandle(int handle);

        public Mutex(bool initiallyOwned, string name, out bool createdNew)
        {
            handle = CreateMutex(IntPtr.Zero, initiallyOwned, name);
            int error = Marshal.GetLastWin32Error();
            // Every failure here becomes a Win32Exception carrying the Windows error code, whereas
            // System.Threading.Mutex raises more specific exceptions such as
            // UnauthorizedAccessException or IOException.
            if (handle == 0) throw new Win32Exception(error);
            createdNew = error != ERROR_ALREADY_EXISTS;
        }

        public void ReleaseMutex()
        {
            if (!Release(handle))
                throw new ApplicationException("Object synchronization method was called from an unsynchronized block of code.");
        }

        public void Dispose()
        {
            if (handle != 0) CloseHandle(handle);
            handle = 0;
            GC.SuppressFinalize(this);
        }

        ~Mutex()
        {
            if (handle != 0) CloseHandle(handle);
        }
    }
}
