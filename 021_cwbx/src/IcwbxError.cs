/*
 * Dual COM interface for one error entry that reads and writes host message details: the library
 * name, the file name and the substitution text.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [DefaultMember("Text")]
  [Guid("3DEF994A-1673-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxError
  {
    /// <summary>
    /// All three values come back as VARIANT out parameters, so callers must cast each one before
    /// using it.
    /// </summary>
    [DispId(3)]
    void GetHostMessageInfo([MarshalAs(UnmanagedType.Struct)] out object hostMessageLibraryName, [MarshalAs(UnmanagedType.Struct)] out object hostMessageFileName, [MarshalAs(UnmanagedType.Struct)] out object hostSubstitutionText);

    /// <summary>
    /// Restricted setter counterpart, hidden from type-library browsers. It takes the two names as
    /// BSTRs and the substitution text as a VARIANT.
    /// </summary>
    [DispId(4)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    void PutHostMessageInfo([In][MarshalAs(UnmanagedType.BStr)] string hostMessageLibraryName, [In][MarshalAs(UnmanagedType.BStr)] string hostMessageFileName, [In][MarshalAs(UnmanagedType.Struct)] object hostMessageSubstText);
  }
}
