/*
 * Dual COM interface for a user library list that can be enumerated and edited by library name.
 * Declaration order fixes the vtable slots, so members must not be reordered.
 */
namespace cwbx
{
  using System.Collections;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("0B3B2CC0-4F03-11D3-8392-C2193F05062D")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxDatabaseUserLibraryList : IEnumerable
  {
    /// <summary>
    /// DispId -4 marks the standard enumerator member. The custom marshaler wraps the COM
    /// IEnumVARIANT as a .NET IEnumerator, so foreach works on the list.
    /// </summary>
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    [DispId(-4)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    new IEnumerator GetEnumerator();

    /// <summary>
    /// addBeforeSystemLibraries defaults to true when the caller omits it.
    /// </summary>
    [DispId(1)]
    void Add([In][MarshalAs(UnmanagedType.BStr)] string LibraryName, [In] bool addBeforeSystemLibraries = true);

    [DispId(2)]
    void Remove([In][MarshalAs(UnmanagedType.BStr)] string LibraryName);

    /// <summary>
    /// SpecialName with the set_ prefix makes this a property setter. InternalCall with the Runtime
    /// code type means the runtime supplies the body by calling through COM.
    /// </summary>
    [DispId(3)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    [SpecialName]
    void set_XferInfo([In] int xferType, [In][ComAliasName("cwbx.ULONG_PTR")] uint p1);
  }
}
