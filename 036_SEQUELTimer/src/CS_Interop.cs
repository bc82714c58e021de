/*
 * Declares the COM interop surface of a timer component whose Tick event reaches .NET handlers
 * through COM connection points. XTimerClass raises Tick with a reference to itself. Subscribing
 * goes through __XTimer_EventProvider: add_Tick finds the connection point for the __XTimer source
 * interface on first use, wraps each handler in a sink helper and advises it. The COM source then
 * calls the sink's Tick, which forwards to the stored delegate. The connection point and the list
 * of sink helpers are shared state, guarded by locking on the provider.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using System.Collections;

namespace SEQUEL_Timer
{
    [Guid("1786FF79-F5B5-4C81-A49E-3E75A2F912EA")]
    [ClassInterface((short)ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(SEQUEL_Timer.__XTimer))]
    [TypeLibType((short)2)]
    public partial class XTimerClass : _XTimer, XTimer, __XTimer_Event
    {
        /// <summary>
        /// The handler takes the timer by ref, so a local copy of this is passed; a handler
        /// reassigning it changes only the local.
        /// </summary>
        [DispId(0x60030006)]
        public virtual void RaiseTick() { XTimer timer = this; Tick?.Invoke(ref timer); }
    }

    [TypeLibType((short)4240)]
    [ComImport]
    [Guid("B595A06F-3F74-4646-8C12-C4A3B7606AAF")]
    [InterfaceType((short)2)]
    public interface __XTimer
    {
        /// <summary>
        /// Dispatch ID 1 is the number the COM source uses when calling Tick on each advised sink.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Tick([MarshalAs(UnmanagedType.Interface)][Out][In] ref XTimer Timer);
    }

    /// <summary>
    /// Members get the implicit values 0 to 4 in declared order, so reordering them changes the
    /// numbers exchanged through the AsyncFunction property.
    /// </summary>
    [Guid("DB0EBD14-2A7B-4CE3-9C37-4F2EEFF42450")]
    public enum AsyncFunctions
    {
        GetLibrariesA,
        GetAS400objectsA,
        GetFileMembersA,
        RunObjectAction,
        xFilter
    }

    [ComVisible(false)]
    public delegate void __XTimer_TickEventHandler([MarshalAs(UnmanagedType.Interface)][In][Out] ref XTimer Timer);


    [ClassInterface((short)ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __XTimer_SinkHelper : __XTimer
    {
        /// <summary>
        /// If no delegate is set, the incoming call is dropped without error.
        /// </summary>
        public void Tick(ref XTimer a)
        {
            if (m_TickDelegate != null)
            {
                m_TickDelegate(ref a);
            }
        }

        internal __XTimer_SinkHelper()
        {
        }

        /// <summary>
        /// Holds the cookie from Advise, which Unadvise needs to detach this sink.
        /// </summary>
        public int m_dwCookie = 0;
        public __XTimer_TickEventHandler m_TickDelegate = null;
    }


    internal sealed partial class __XTimer_EventProvider : __XTimer_Event, IDisposable
    {
        public void add_Tick(__XTimer_TickEventHandler value)
        {
            int cookie;
            __XTimer_SinkHelper sinkHelper;

            // add_Tick and remove_Tick both lock the provider, so the list and the connection
            // point are never changed concurrently.
            System.Threading.Monitor.Enter(this);
            try
            {
                // The connection point is null before the first subscription and again after the
                // last one is removed, so Init runs in both cases.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                sinkHelper = new __XTimer_SinkHelper();
                // Advise hands back the cookie that identifies this sink, so the cookie can only
                // be stored afterwards.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_TickDelegate = value;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        public void remove_Tick(__XTimer_TickEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The list is null if nothing was ever added or if everything has been removed.
                if (m_aEventSinkHelpers == null)
                {
                    return;
                }

                for (int index = 0, cnt = m_aEventSinkHelpers.Count; index < cnt; index++)
                {
                    __XTimer_SinkHelper sinkHelper;

                    sinkHelper = (__XTimer_SinkHelper)m_aEventSinkHelpers[index];
                    // Only the first sink whose delegate equals the given one is removed; an
                    // unknown handler removes nothing.
                    if (sinkHelper.m_TickDelegate != null &&
                        sinkHelper.m_TickDelegate.Equals(value))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // cnt was read before the removal, so a value of 1 means the list is now
                        // empty. The connection point is released and both fields are reset so a
                        // later add_Tick calls Init again.
                        if (cnt == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        public __XTimer_EventProvider(Object container)
        {
            // The cast throws InvalidCastException if the container does not implement
            // IConnectionPointContainer.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose()
        {
            Release();
            System.GC.SuppressFinalize(this);
        }

        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp = null;
            Guid g;
            // This GUID equals that of __XTimer, so the connection point found is the one for the
            // Tick source interface.
            g = new Guid("B595A06F-3F74-4646-8C12-C4A3B7606AAF");
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);

            m_ConnectionPoint = tmp;
            m_aEventSinkHelpers = new ArrayList();
        }

        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
    }

    [Guid("9A18B0A4-ABAF-47CC-84F1-1BBD5D797BCD")]
    [TypeLibType((short)4304)]
    [ComImport]
    public interface _XTimer
    {
        /// <summary>
        /// Uses the same dispatch ID as XTimerClass.RaiseTick.
        /// </summary>
        [DispId(0x60030006)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void RaiseTick();
        [DispId(0x68030000)]
        bool Enabled { get; set; }
        [DispId(0x68030001)]
        string Filter { get; set; }
        [DispId(0x68030002)]
        int EventTarget { get; set; }
        [DispId(0x68030003)]
        int Interval { get; set; }
        [DispId(0x68030004)]
        AsyncFunctions AsyncFunction { get; set; }
    }
}
