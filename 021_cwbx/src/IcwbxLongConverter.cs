/*
 * Dual COM interface converting a 32-bit C# int to bytes and back, with the bytes carried as a
 * VARIANT in both directions.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [DefaultMember("Length")]
  [Guid("3DEF9938-1673-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  [ComImport]
  public interface IcwbxLongConverter
  {
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object ToBytes([In] int pcData);

    [DispId(3)]
    int FromBytes([In][MarshalAs(UnmanagedType.Struct)] object byteData);
  }
}
