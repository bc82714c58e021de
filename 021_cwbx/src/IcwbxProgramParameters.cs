/*
 * Dual COM interface for an enumerable parameter list that grows through Append and empties
 * through Clear. Enumeration goes through DispId -4 and a marshaler that wraps the COM
 * IEnumVARIANT as a .NET IEnumerator.
 */
namespace cwbx
{
  using System.Collections;
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("FDE7ADB3-1A69-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxProgramParameters : IEnumerable
  {
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    [DispId(-4)]
    new IEnumerator GetEnumerator();

    /// <summary>
    /// Append returns the newly added ProgramParameter. Length defaults to 0 when the caller omits
    /// it.
    /// </summary>
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Interface)]
    ProgramParameter Append([In][MarshalAs(UnmanagedType.BStr)] string Name, [In] cwbrcParameterTypeEnum Type, [In] int Length = 0);

    [DispId(3)]
    void Clear();
  }
}
