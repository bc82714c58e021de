/*
 * Dual COM interface converting between a value held as a BSTR string and bytes carried in a
 * VARIANT. Because the number travels as text, no numeric type limits it at compile time.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [DefaultMember("Length")]
  [Guid("86F9DB2C-15D5-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxPackedConverter
  {
    [DispId(3)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object ToBytes([In][MarshalAs(UnmanagedType.BStr)] string pcData);

    [DispId(4)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string FromBytes([In][MarshalAs(UnmanagedType.Struct)] object byteData);
  }
}
