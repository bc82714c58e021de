/*
 * Delegate with the StatusChanged event's signature: the new status plus a VARIANT of details.
 */
namespace cwbx
{
  using System.Runtime.InteropServices;

  [ComVisible(false)]
  public delegate void IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler([In] cwbdtTransferStatusEnum newStatus, [In][MarshalAs(UnmanagedType.Struct)] object statusInfo);
}
