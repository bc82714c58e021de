/*
 * Connects the upload request's COM connection-point events to .NET delegates. Each provider
 * weakly references its event source and asks for the upload events' connection point on first
 * use. Every add advises a fresh sink helper and records its cookie, and the matching remove finds
 * that helper by delegate equality and unadvises it. Adds and removes share one lock on the
 * provider. Removing the final helper releases the connection point and nulls the list, so a later
 * add runs Init again.
 */
namespace cwbx
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

    internal interface IcwbxDatabaseUploadRequestEvents_Event
    {
        // Methods
        void add_StatusChanged(IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler handler);
        void add_UploadComplete(IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler handler);
        void remove_StatusChanged(IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler handler);
        void remove_UploadComplete(IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler handler);
    }
	
    internal sealed partial class IcwbxDatabaseUploadRequestEvents_EventProvider : IcwbxDatabaseUploadRequestEvents_Event, IDisposable
    {
        // Fields
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null whenever there is no active subscription. It is the test add methods use before
        /// calling Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Weak so the event source can be collected while the provider exists. Init dereferences
        /// Target and so needs the source alive at that moment.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;

        // Methods
        public IcwbxDatabaseUploadRequestEvents_EventProvider(object container)
        {
            this.m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer) container, false);
        }

        public void add_StatusChanged(IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                // The lock is released in finally only when lockTaken shows it was acquired, even
                // if Init or Advise throws.
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A separate helper and advise per call, so adding the same handler twice produces
                // two notifications per event.
                IcwbxDatabaseUploadRequestEvents_SinkHelper helper = new IcwbxDatabaseUploadRequestEvents_SinkHelper();
                int cookie = 0;
                // If Advise fails, the helper is not listed. Events that arrive before the
                // delegate is stored reach a null delegate and are dropped by the helper.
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

        public void add_UploadComplete(IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IcwbxDatabaseUploadRequestEvents_SinkHelper helper = new IcwbxDatabaseUploadRequestEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_UploadCompleteDelegate = handler;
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
            // The interface ID of the upload events, used to pick the right connection point on
            // the source.
            Guid iID_IcwbxDatabaseUploadRequestEvents = Guid.Parse("35DD1AA7-0CAB-11D3-8392-C4CC6678F234");
            IConnectionPointContainer target = (IConnectionPointContainer) this.m_wkConnectionPointContainer.Target;
            target.FindConnectionPoint(ref iID_IcwbxDatabaseUploadRequestEvents, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void remove_StatusChanged(IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                IcwbxDatabaseUploadRequestEvents_SinkHelper helper;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is taken before removal. Example: with one helper listed, count is 1,
                    // so after removing it the connection point is released; with three, it stays
                    // open.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            helper = (IcwbxDatabaseUploadRequestEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // UploadComplete helpers hold a null status delegate and are skipped.
                            // Equals matches any delegate with the same target and method.
                            if (helper.m_StatusChangedDelegate != null && helper.m_StatusChangedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count == 1)
                                {
                                    // Releasing the wrapper and clearing both fields puts the
                                    // provider back into its initial state.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Stops at the first match, so each call removes at most one
                                // registration.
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

        public void remove_UploadComplete(IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler handler)
        {
            bool lockTaken = false;
            try
            {
                IcwbxDatabaseUploadRequestEvents_SinkHelper helper;
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            helper = (IcwbxDatabaseUploadRequestEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Same search as remove_StatusChanged, matching on the upload-complete
                            // delegate, with the same first-match and last-helper handling.
                            if (helper.m_UploadCompleteDelegate != null && helper.m_UploadCompleteDelegate.Equals(handler))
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
