/*
 * Dual COM interface with one member, Call. Call hands an optional ProgramParameters collection to
 * the COM object, so callers may leave it out.
 */
namespace cwbx
{
  using System.Reflection;
  using System.Runtime.InteropServices;

  [ComImport]
  [DefaultMember("ProgramName")]
  [Guid("86F9DB1F-15D5-11D2-849C-0004AC94E175")]
  [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
  public interface IcwbxProgram
  {
    [DispId(5)]
    void Call([In][Optional][MarshalAs(UnmanagedType.Interface)] ProgramParameters parameters);
  }
}
