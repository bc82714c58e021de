// Stands in for the work of the IBM i Access ActiveX objects (cwbx.dll): systems, data queues and string
// conversion, done through the host stand-in's C API (libClientAccess.so of stubs/ClientAccess).
namespace cwbx
{
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Text;

    static class Host
    {
        const string Lib = "ClientAccess";
        [DllImport(Lib)] internal static extern int cwbSV_CreateErrHandle(out int errorHandle);
        [DllImport(Lib)] internal static extern int cwbSV_GetErrText(int errorHandle, StringBuilder text, int size, out int length);
        [DllImport(Lib)] internal static extern int cwbCO_CreateSystem(string systemName, out int systemHandle);
        [DllImport(Lib)] internal static extern int cwbCO_DeleteSystem(int systemHandle);
        [DllImport(Lib)] internal static extern int cwbCO_SetUserIDEx(int systemHandle, string userID);
        [DllImport(Lib)] internal static extern int cwbCO_SetPassword(int systemHandle, string password);
        [DllImport(Lib)] internal static extern int cwbCO_SetPromptMode(int systemHandle, int mode);
        [DllImport(Lib)] internal static extern int cwbCO_Connect(int systemHandle, int service, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbCO_Disconnect(int systemHandle, int service, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbNL_ConvertCodePages(int sourceCodePage, int targetCodePage, int sourceLength, int targetLength, byte[] source, byte[] target, out int errors, out int firstError, out int required, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_CreateAttr();
        [DllImport(Lib)] internal static extern int cwbDQ_DeleteAttr(int attributes);
        [DllImport(Lib)] internal static extern int cwbDQ_SetMaxRecLen(int attributes, int maxRecordLength);
        [DllImport(Lib)] internal static extern int cwbDQ_SetKeySize(int attributes, short keySize);
        [DllImport(Lib)] internal static extern int cwbDQ_SetOrder(int attributes, short order);
        [DllImport(Lib)] internal static extern int cwbDQ_CreateEx(int systemHandle, string queue, string library, int attributes, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_DeleteEx(int systemHandle, string queue, string library, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_OpenEx(int systemHandle, string queue, string library, out int queueHandle, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_Close(int queueHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_CreateData();
        [DllImport(Lib)] internal static extern int cwbDQ_DeleteData(int data);
        [DllImport(Lib)] internal static extern int cwbDQ_SetData(int data, byte[] buffer, int length);
        [DllImport(Lib)] internal static extern int cwbDQ_GetData(int data, byte[] buffer);
        [DllImport(Lib)] internal static extern int cwbDQ_GetRetDataLen(int data, out int length);
        [DllImport(Lib)] internal static extern int cwbDQ_SetKey(int data, byte[] key, short keyLength);
        [DllImport(Lib)] internal static extern int cwbDQ_GetRetKey(int data, byte[] key);
        [DllImport(Lib)] internal static extern int cwbDQ_SetSearchOrder(int data, short searchOrder);
        [DllImport(Lib)] internal static extern int cwbDQ_Write(int queueHandle, int data, int commit, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_Read(int queueHandle, int data, int waitTime, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_Peek(int queueHandle, int data, int waitTime, int errorHandle);
        [DllImport(Lib)] internal static extern int cwbDQ_Clear(int queueHandle, byte[] key, short keyLength, int errorHandle);

        internal static readonly int ErrorHandle = CreateErrorHandle();

        static int CreateErrorHandle()
        {
            cwbSV_CreateErrHandle(out int handle);
            return handle;
        }

        /// <summary>
        /// Raises a failed call as cwbx does: a COMException, with the host's message when the call was
        /// given the error handle (hostMessage).
        /// </summary>
        internal static void Check(int rc, string what, bool hostMessage = true)
        {
            if (rc == 0) return;
            var text = new StringBuilder(512);
            string message = hostMessage && cwbSV_GetErrText(ErrorHandle, text, text.Capacity, out _) == 0 ? text.ToString() : "";
            throw new COMException(string.Format("{0} failed, return code {1}. {2}", what, rc, message).Trim(), unchecked((int)0x80040000) | rc);
        }
    }

    public class AS400SystemClass : AS400System
    {
        int handle;
        string userID = "", password = "";
        int promptMode;
        readonly HashSet<cwbcoServiceEnum> connected = new HashSet<cwbcoServiceEnum>();

        public string SystemName { get; private set; } = "";
        public string UserID { get => userID; set { userID = value ?? ""; Apply(); } }
        public string Password { get => password; set { password = value ?? ""; Apply(); } }
        public int PromptMode { get => promptMode; set { promptMode = value; Apply(); } }

        internal int Handle
        {
            get
            {
                if (handle == 0) throw new COMException("The system is not defined.", unchecked((int)0x80040000) | 4010);
                return handle;
            }
        }

        /// <summary>Hands user, password and prompt mode to the defined system, which signs on with them.</summary>
        void Apply()
        {
            if (handle == 0) return;
            Host.Check(Host.cwbCO_SetUserIDEx(handle, userID), "UserID", false);
            Host.Check(Host.cwbCO_SetPassword(handle, password), "Password", false);
            Host.Check(Host.cwbCO_SetPromptMode(handle, promptMode), "PromptMode", false);
        }

        public void Define(string SystemName)
        {
            if (handle != 0) Host.cwbCO_DeleteSystem(handle);
            handle = 0;
            connected.Clear();
            Host.Check(Host.cwbCO_CreateSystem(SystemName, out handle), "Define", false);
            this.SystemName = SystemName;
            Apply();
        }

        /// <summary>Connects the service, signing on first when that has not been done.</summary>
        public void Connect(cwbcoServiceEnum service)
        {
            Host.Check(Host.cwbCO_Connect(Handle, (int)service, Host.ErrorHandle), "Connect");
            connected.Add(service);
        }

        /// <summary>1 when the service (any service for cwbcoServiceAny) is connected, else 0.</summary>
        public int IsConnected(cwbcoServiceEnum service) =>
            (service == cwbcoServiceEnum.cwbcoServiceAny ? connected.Count > 0 : connected.Contains(service)) ? 1 : 0;

        public void Disconnect(cwbcoServiceEnum service)
        {
            Host.Check(Host.cwbCO_Disconnect(Handle, (int)service, Host.ErrorHandle), "Disconnect");
            if (service == cwbcoServiceEnum.cwbcoServiceAll) connected.Clear(); else connected.Remove(service);
        }
    }

    /// <summary>Text to the bytes of the host's CCSID and back (021's StringConverterClass hands on to it).</summary>
    public class HostStringConverter : StringConverter
    {
        const int Unicode = 1200, Host400 = 1;

        static byte[] Convert(int from, int to, byte[] source)
        {
            Host.cwbNL_ConvertCodePages(from, to, source.Length, 0, source, new byte[1], out _, out _, out int required, 0);
            var target = new byte[required];
            Host.Check(Host.cwbNL_ConvertCodePages(from, to, source.Length, required, source, target, out _, out _, out _, Host.ErrorHandle), "Convert");
            return target;
        }

        public object ToBytes(string pcData) => Convert(Unicode, Host400, Encoding.Unicode.GetBytes(pcData ?? ""));

        public string FromBytes(object byteData) => Encoding.Unicode.GetString(Convert(Host400, Unicode, (byte[])byteData));
    }

    /// <summary>
    /// A data queue of the host, keyed or not (021's DataQueueClass and KeyedDataQueueClass hand on to it):
    /// each call opens the queue through the host stand-in's cwbDQ functions and closes it again.
    /// </summary>
    public class HostDataQueue
    {
        const int MaxEntry = 64512;
        readonly bool keyed;

        public HostDataQueue(bool keyed) { this.keyed = keyed; }

        public string LibraryName { get; set; } = "";
        public string QueueName { get; set; } = "";
        public AS400System system { get; set; }

        int SystemHandle => ((AS400SystemClass)system).Handle;

        public bool Exists
        {
            get
            {
                int rc = Host.cwbDQ_OpenEx(SystemHandle, QueueName, LibraryName, out int queue, Host.ErrorHandle);
                if (rc == 6021) return false;
                Host.Check(rc, "Exists");
                Host.cwbDQ_Close(queue);
                return true;
            }
        }

        public void Create(DataQueueAttributes dqAttributes)
        {
            int attributes = Host.cwbDQ_CreateAttr();
            try
            {
                Host.Check(Host.cwbDQ_SetMaxRecLen(attributes, dqAttributes.MaxRecordLength), "Create", false);
                Host.Check(Host.cwbDQ_SetKeySize(attributes, (short)(keyed ? dqAttributes.KeyLength : 0)), "Create", false);
                Host.Check(Host.cwbDQ_SetOrder(attributes, (short)(keyed ? 2 : 1)), "Create", false);
                Host.Check(Host.cwbDQ_CreateEx(SystemHandle, QueueName, LibraryName, attributes, Host.ErrorHandle), "Create");
            }
            finally { Host.cwbDQ_DeleteAttr(attributes); }
        }

        public void Delete() => Host.Check(Host.cwbDQ_DeleteEx(SystemHandle, QueueName, LibraryName, Host.ErrorHandle), "Delete");

        T WithQueue<T>(string what, Func<int, int, T> work)
        {
            Host.Check(Host.cwbDQ_OpenEx(SystemHandle, QueueName, LibraryName, out int queue, Host.ErrorHandle), what);
            int data = Host.cwbDQ_CreateData();
            try { return work(queue, data); }
            finally { Host.cwbDQ_DeleteData(data); Host.cwbDQ_Close(queue); }
        }

        public void Write(object dqData, object keyValue, bool commitBeforeReturn)
        {
            var bytes = (byte[])dqData;
            WithQueue("Write", (queue, data) =>
            {
                if (keyed) Host.Check(Host.cwbDQ_SetKey(data, (byte[])keyValue, (short)((byte[])keyValue).Length), "Write", false);
                Host.Check(Host.cwbDQ_SetData(data, bytes, bytes.Length), "Write", false);
                Host.Check(Host.cwbDQ_Write(queue, data, commitBeforeReturn ? 1 : 0, Host.ErrorHandle), "Write");
                return 0;
            });
        }

        /// <summary>The entry's bytes (removed when take is set); keyValue becomes the entry's key.</summary>
        public object Receive(bool take, ref object keyValue, int searchOrder, int waitTime)
        {
            var key = (byte[])keyValue;
            var found = WithQueue(take ? "Read" : "Peek", (queue, data) =>
            {
                if (keyed)
                {
                    Host.Check(Host.cwbDQ_SetKey(data, key, (short)key.Length), "Read", false);
                    Host.Check(Host.cwbDQ_SetSearchOrder(data, (short)searchOrder), "Read", false);
                }
                Host.Check(Host.cwbDQ_SetData(data, new byte[MaxEntry], MaxEntry), "Read", false);
                int rc = take ? Host.cwbDQ_Read(queue, data, waitTime, Host.ErrorHandle) : Host.cwbDQ_Peek(queue, data, waitTime, Host.ErrorHandle);
                if (rc == 6017) return Tuple.Create(new byte[0], key);
                Host.Check(rc, take ? "Read" : "Peek");
                Host.cwbDQ_GetRetDataLen(data, out int length);
                var buffer = new byte[MaxEntry];
                var retKey = new byte[keyed ? key.Length : 0];
                Host.cwbDQ_GetData(data, buffer);
                if (keyed) Host.cwbDQ_GetRetKey(data, retKey);
                Array.Resize(ref buffer, length);
                return Tuple.Create(buffer, retKey);
            });
            if (keyed) keyValue = found.Item2;
            return found.Item1;
        }

        public void Clear(object keyValue)
        {
            var key = (byte[])keyValue ?? new byte[0];
            WithQueue("Clear", (queue, data) => { Host.Check(Host.cwbDQ_Clear(queue, key, (short)key.Length, Host.ErrorHandle), "Clear"); return 0; });
        }

        /// <summary>
        /// This stub always throws, whereas the cwbx data queue objects return the queue's
        /// attributes as read from the host.
        /// </summary>
        public DataQueueAttributes QueryAttributes() => throw new NotSupportedException("The host stand-in does not report data queue attributes.");
    }
}
