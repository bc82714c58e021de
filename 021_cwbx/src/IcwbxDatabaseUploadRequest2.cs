/*
 * Declares the dual COM interface for a database upload request: cancel it, load or save its
 * definition from a file, and upload in either blocking or asynchronous form. Declaration order
 * fixes the vtable slots, so members must not be reordered.
 */
namespace cwbx
{
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("5A08845C-D589-479E-A461-7A1726859307")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxDatabaseUploadRequest2
  {
    [DispId(10)]
    void Cancel([In] bool force = false, [In] int timeOut = 10);

    [DispId(11)]
    void LoadRequest([In][MarshalAs(UnmanagedType.BStr)] string fileName);

    [DispId(12)]
    void SaveRequest([In][MarshalAs(UnmanagedType.BStr)] string fileName, [In] bool overwriteIfxists = true);

    [DispId(13)]
    void Upload();

    [DispId(14)]
    void UploadAsync([In] int rowStatusInterval = 0);
  }
}
