/*
 * Dispatch-only event interface for upload status changes and completion. The source calls it by
 * DispId, so the DispId values must stay as declared; declaration order does not matter here.
 */
namespace cwbx
{
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("35DD1AA7-0CAB-11D3-8392-C4CC6678F234")]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  [TypeLibType(TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxDatabaseUploadRequestEvents
  {
    [DispId(1)]
    void StatusChanged([In] cwbdtTransferStatusEnum newStatus, [In][MarshalAs(UnmanagedType.Struct)] object statusInfo);

    [DispId(2)]
    void UploadComplete([In] cwbdtTransferStatusEnum status);
  }
}
