/*
 * Dual COM interface that turns a double into bytes and back. Both directions pass the bytes as a
 * VARIANT, so the compiler does not check the bytes' type; the COM object does.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [DefaultMember("Length")]
  [Guid("3DEF993B-1673-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxDoubleConverter
  {
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object ToBytes([In] double pcData);

    [DispId(3)]
    double FromBytes([In][MarshalAs(UnmanagedType.Struct)] object byteData);
  }
}
