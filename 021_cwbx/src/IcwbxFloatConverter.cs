/*
 * Dual COM interface that turns a float into bytes and back. Both directions pass the bytes as a
 * VARIANT, so the compiler does not check the bytes' type; the COM object does.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [DefaultMember("Length")]
  [Guid("3DEF993D-1673-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxFloatConverter
  {
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object ToBytes([In] float pcData);

    [DispId(3)]
    float FromBytes([In][MarshalAs(UnmanagedType.Struct)] object byteData);
  }
}
