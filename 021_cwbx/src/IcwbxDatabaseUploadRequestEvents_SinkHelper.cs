/*
 * Receives the upload request's COM event calls and forwards each one to the delegate the provider
 * set. A given helper has only one of its two delegates assigned.
 */
namespace cwbx
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IcwbxDatabaseUploadRequestEvents_SinkHelper : IcwbxDatabaseUploadRequestEvents
    {
        // Fields
        public IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler m_StatusChangedDelegate;
        public IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler m_UploadCompleteDelegate;
        /// <summary>
        /// Set from Advise's cookie. It is used to unadvise this helper when its handler is
        /// removed.
        /// </summary>
        public int m_dwCookie;

        // Methods
        internal IcwbxDatabaseUploadRequestEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_StatusChangedDelegate = null;
            this.m_UploadCompleteDelegate = null;
        }

        public void StatusChanged(cwbdtTransferStatusEnum transferStatus, object underlyingStatus)
        {
            // Helpers created by add_UploadComplete leave this delegate null and ignore the call.
            if (this.m_StatusChangedDelegate != null)
            {
                this.m_StatusChangedDelegate(transferStatus, underlyingStatus);
            }
        }

        public void UploadComplete(cwbdtTransferStatusEnum transferStatus)
        {
            // Only helpers added through add_UploadComplete forward this call. The status value is
            // passed on unchanged.
            if (this.m_UploadCompleteDelegate != null)
            {
                this.m_UploadCompleteDelegate(transferStatus);
            }
        }
    }
}
