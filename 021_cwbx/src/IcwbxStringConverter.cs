/*
 * Dual COM interface converting between a BSTR string and bytes held in a VARIANT. ToBytes returns
 * an object wrapping that VARIANT and FromBytes takes one, so callers cast the result themselves.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [DefaultMember("Length")]
  [Guid("3DEF9940-1673-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxStringConverter
  {
    [DispId(4)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object ToBytes([In][MarshalAs(UnmanagedType.BStr)] string pcData);

    [DispId(5)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string FromBytes([In][MarshalAs(UnmanagedType.Struct)] object byteData);
  }
}
