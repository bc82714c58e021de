/*
 * Implements the XTimer COM class on top of a Windows Forms timer. Enabled and Interval pass
 * straight through to that timer. Each of the timer's ticks calls RaiseTick, which raises Tick
 * with the object itself. COM subscriptions through __XTimer_Event are routed to the provider's
 * add_Tick and remove_Tick. Release, run from Dispose or the finalizer, unadvises whatever sinks
 * are left.
 */
using System;
using System.Runtime.InteropServices;

namespace SEQUEL_Timer
{
    /// <summary>
    /// The XTimer component: while Enabled, a Windows Forms timer raises Tick every Interval
    /// milliseconds, handing the timer itself so the handler can read Filter, EventTarget and
    /// AsyncFunction and switch it off.
    /// </summary>
    public partial class XTimerClass
    {
        /// <summary>
        /// A Windows Forms timer raises its ticks through the message loop of the thread that
        /// created it, so Tick handlers run on that thread.
        /// </summary>
        private readonly System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();

        public XTimerClass()
        {
            timer.Tick += (sender, e) => RaiseTick();
        }

        public event __XTimer_TickEventHandler Tick;

        public virtual bool Enabled
        {
            get { return timer.Enabled; }
            set { timer.Enabled = value; }
        }

        public virtual int Interval
        {
            get { return timer.Interval; }
            // The Windows Forms timer rejects an interval below 1 with an
            // ArgumentOutOfRangeException.
            set { timer.Interval = value; }
        }

        /// <summary>
        /// Filter, EventTarget and AsyncFunction are only stored; the timer never reads them, and
        /// they are there for Tick handlers.
        /// </summary>
        public virtual string Filter { get; set; }

        public virtual int EventTarget { get; set; }

        public virtual AsyncFunctions AsyncFunction { get; set; }
    }

    [Guid("9A18B0A4-ABAF-47CC-84F1-1BBD5D797BCD")]
    [CoClass(typeof(XTimerClass))]
    [ComImport]
    public interface XTimer : _XTimer, __XTimer_Event
    {
    }

    [ComEventInterface(typeof(__XTimer), typeof(__XTimer_EventProvider))]
    [TypeLibType((short)16)]
    [ComVisible(false)]
    public interface __XTimer_Event
    {
        event __XTimer_TickEventHandler Tick;
    }

    internal sealed partial class __XTimer_EventProvider
    {
        event __XTimer_TickEventHandler __XTimer_Event.Tick
        {
            add { add_Tick(value); }
            remove { remove_Tick(value); }
        }

        /// <summary>
        /// An exception escaping a finalizer ends the process, so any failure in Release is dropped
        /// here.
        /// </summary>
        ~__XTimer_EventProvider()
        {
            try
            {
                Release();
            }
            catch (Exception)
            {
            }
        }

        // Unadvises every sink still registered and lets go of the connection point.
        private void Release()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Null means Init never ran or the connection point was already let go, so a
                // second call does nothing.
                if (m_ConnectionPoint != null)
                {
                    foreach (__XTimer_SinkHelper sinkHelper in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
