/*
 * Dual COM interface for an enumerable collection of errors. Every member carries the restricted
 * flag, including enumeration. The collection is raised, cleared, filled from a return code or
 * copied from another Errors object through these hidden calls.
 */
namespace cwbx
{
  using System.Collections;
  using System.Runtime.InteropServices;

  [ComImport]
  [Guid("FDE7ADBB-1A69-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxErrors : IEnumerable
  {
    /// <summary>
    /// DispId -4 is the standard enumerator slot; the marshaler adapts the COM IEnumVARIANT to a
    /// .NET IEnumerator.
    /// </summary>
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    [DispId(-4)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    new IEnumerator GetEnumerator();

    [DispId(3)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    void RaiseError([In] int cwbRC, [In][MarshalAs(UnmanagedType.BStr)] string functionName = "");

    [DispId(6)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    void Clear();

    [DispId(7)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    void Populate([In] int cwbRC);

    /// <summary>
    /// Takes the Errors coclass interface as the source, not IcwbxErrors.
    /// </summary>
    [DispId(8)]
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    void CopyErrors([In][MarshalAs(UnmanagedType.Interface)] Errors srcErrors);
  }
}
