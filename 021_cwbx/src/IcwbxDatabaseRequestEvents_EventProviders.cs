// The clean-up of the two event providers that their Dispose calls as Finalize: every sink is unadvised
// and the connection point released (the providers' other pieces hold the add and remove members).
namespace cwbx
{
    using System.Runtime.InteropServices;

#pragma warning disable 465
    internal sealed partial class IcwbxDatabaseDownloadRequestEvents_EventProvider
    {
        private new void Finalize()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null) return;
                foreach (IcwbxDatabaseDownloadRequestEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }
    }

    internal sealed partial class IcwbxDatabaseUploadRequestEvents_EventProvider
    {
        private new void Finalize()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null) return;
                foreach (IcwbxDatabaseUploadRequestEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }
    }
#pragma warning restore 465
}
