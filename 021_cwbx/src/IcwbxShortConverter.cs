/*
 * Dual COM interface converting a 16-bit short to bytes and back, passing the bytes as a VARIANT
 * each way. Declaration order fixes the vtable slots, so members must not be reordered.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("3DEF9936-1673-11D2-849C-0004AC94E175")]
  [DefaultMember("Length")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxShortConverter
  {
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object ToBytes([In] short pcData);

    [DispId(3)]
    short FromBytes([In][MarshalAs(UnmanagedType.Struct)] object byteData);
  }
}
