// Upload request interface of cwbx, which DatabaseUploadRequestClass implements explicitly; declared in this
// part rather than in the cwbx stand-in (stubs/cwbx) because its AS400File property names this part's
// DatabaseAS400File.
namespace cwbx
{
  using System.Runtime.InteropServices;

  public interface IcwbxDatabaseUploadRequest
  {
    DatabaseAS400File AS400File { get; }
    bool Convert65535 { get; set; }
    Errors Errors { get; }
    bool LogDataErrorPositions { get; set; }
    DatabaseUploadPCFile pcFile { get; }
    bool StopOnMissingData { get; set; }
    bool StopOnRounding { get; set; }
    bool StopOnTruncation { get; set; }
    AS400System system { get; set; }
    DatabaseUserLibraryList UserLibraryList { get; }
    DatabaseTransferResults TransferResults { get; }
    void Cancel([In] bool force = false, [In] int timeOut = 10);
    void LoadRequest([In][MarshalAs(UnmanagedType.BStr)] string fileName);
    void SaveRequest([In][MarshalAs(UnmanagedType.BStr)] string fileName, [In] bool overwriteIfxists = true);
    void Upload();
    void UploadAsync([In] int rowStatusInterval = 0);
  }
}
