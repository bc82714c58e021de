/*
 * Dual COM interface for an enumerable list of structure fields, built up through Append and
 * emptied through Clear. Enumeration uses DispId -4 with a marshaler that wraps IEnumVARIANT.
 */
namespace cwbx
{
  using System.Collections;
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("FDE7ADB9-1A69-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxStructureFields : IEnumerable
  {
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    [DispId(-4)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    new IEnumerator GetEnumerator();

    /// <summary>
    /// Unlike IcwbxProgramParameters.Append, Length has no default here, so every call must supply
    /// it.
    /// </summary>
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Interface)]
    StructureField Append([In][MarshalAs(UnmanagedType.BStr)] string Name, [In] int Length);

    [DispId(3)]
    void Clear();
  }
}
