/*
 * Receives the download request's COM event calls and forwards each one to the delegate the
 * provider assigned. Each helper carries only one of the two delegates.
 */
namespace cwbx
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IcwbxDatabaseDownloadRequestEvents_SinkHelper : IcwbxDatabaseDownloadRequestEvents
    {
        // Fields
        public IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler m_DownloadCompleteDelegate;
        public IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler m_StatusChangedDelegate;
        /// <summary>
        /// The cookie returned by Advise. The provider passes it to Unadvise when this helper's
        /// handler is removed.
        /// </summary>
        public int m_dwCookie;

        // Methods
        internal IcwbxDatabaseDownloadRequestEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_DownloadCompleteDelegate = null;
            this.m_StatusChangedDelegate = null;
        }

        public void DownloadComplete(cwbdtTransferStatusEnum transferStatus)
        {
            // A helper created for StatusChanged leaves this delegate null, so the call is ignored
            // on that helper.
            if (this.m_DownloadCompleteDelegate != null)
            {
                this.m_DownloadCompleteDelegate(transferStatus);
            }
        }

        public void StatusChanged(cwbdtTransferStatusEnum transferStatus, object underlyingStatus)
        {
            // Only helpers added through add_StatusChanged forward this call. underlyingStatus is
            // passed on as received.
            if (this.m_StatusChangedDelegate != null)
            {
                this.m_StatusChangedDelegate(transferStatus, underlyingStatus);
            }
        }
    }
}
