/*
 * Delegate with the UploadComplete event's signature, carrying the status that event passes.
 */
namespace cwbx
{
  using System.Runtime.InteropServices;

  [ComVisible(false)]
  public delegate void IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler([In] cwbdtTransferStatusEnum status);
}
