/*
 * Connects the download request's COM connection-point events to .NET delegates. The provider
 * weakly references the event source and finds its connection point lazily on the first add. For
 * each added handler it creates a sink helper, advises it and keeps the returned cookie so the
 * matching remove can unadvise it. All four add and remove methods lock on the provider itself.
 * When the last helper is removed, the connection point is released and both fields are cleared,
 * so the next add starts again through Init.
 */
namespace cwbx
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

    internal interface IcwbxDatabaseDownloadRequestEvents_Event
    {
        // Methods
        void add_DownloadComplete(IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler handler);
        void add_StatusChanged(IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler handler);
        void remove_DownloadComplete(IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler handler);
        void remove_StatusChanged(IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler handler);
    }
	
    internal sealed partial class IcwbxDatabaseDownloadRequestEvents_EventProvider : IcwbxDatabaseDownloadRequestEvents_Event, IDisposable
    {
        // Fields
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no subscription is active. The add methods test it to decide whether Init
        /// must run first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Held weakly so the provider does not keep the event source alive. Init therefore needs
        /// the source to still exist when it reads Target.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;

        // Methods
        public IcwbxDatabaseDownloadRequestEvents_EventProvider(object container)
        {
            this.m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) container, false);
        }

        public void add_DownloadComplete(IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                // The lockTaken flag and the finally block make Monitor.Exit run only when the
                // lock was actually acquired, including when Init or Advise throws.
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Each handler gets its own helper and its own advise. A handler added twice
                // therefore yields two helpers and two calls per event.
                IcwbxDatabaseDownloadRequestEvents_SinkHelper helper = new IcwbxDatabaseDownloadRequestEvents_SinkHelper();
                int cookie = 0;
                // If Advise throws, the helper is never stored in the list. An event arriving
                // before the delegate is assigned finds a null delegate, and the helper ignores
                // it.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DownloadCompleteDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public void add_StatusChanged(IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IcwbxDatabaseDownloadRequestEvents_SinkHelper helper = new IcwbxDatabaseDownloadRequestEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_StatusChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }

        private void Init()
        {
            IConnectionPoint point = null;
            // This interface ID selects which of the source's connection points is requested.
            Guid iID_IcwbxDatabaseDownloadRequestEvents = Guid.Parse("35DD1AA4-0CAB-11D3-8392-C4CC6678F234");
            IConnectionPointContainer target = (IConnectionPointContainer) this.m_wkConnectionPointContainer.Target;
            target.FindConnectionPoint(ref iID_IcwbxDatabaseDownloadRequestEvents, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void remove_DownloadComplete(IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                IcwbxDatabaseDownloadRequestEvents_SinkHelper helper;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read before any removal, so count == 1 below means the helper just
                    // removed was the last one. Example: with two helpers listed, removing one
                    // sees count 2 and leaves the connection point open.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            helper = (IcwbxDatabaseDownloadRequestEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Helpers made for StatusChanged hold a null delegate here and are
                            // skipped. Delegate Equals compares target and method, so a new
                            // delegate over the same method still matches.
                            if (helper.m_DownloadCompleteDelegate != null && helper.m_DownloadCompleteDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    // Releasing the runtime wrapper and nulling both fields
                                    // returns the provider to its initial state.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Only the first matching helper is removed per call, so a handler
                                // added twice must be removed twice.
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public void remove_StatusChanged(IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                IcwbxDatabaseDownloadRequestEvents_SinkHelper helper;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            helper = (IcwbxDatabaseDownloadRequestEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Matches on the status delegate. Helpers made for DownloadComplete
                            // have it null and are skipped, and the same first-match and
                            // last-helper rules apply.
                            if (helper.m_StatusChangedDelegate != null && helper.m_StatusChangedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }
    }
}
