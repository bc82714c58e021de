/*
 * Managed proxy for a native sender-information object. Its one declared member, Populate, runs
 * natively, takes a handle aliased as cwbx.ULONG_PTR and reports status through ReturnCode.
 */
namespace cwbx {
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [DefaultMember("UserProfileName")]
    [Guid("43E0F3E3-3DFA-11D2-8392-0004ACBA1FF2")]
    public class DataQueueSenderInfoClass : IcwbxDataQueueSenderInfo, DataQueueSenderInfo {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(5)]
        public virtual extern void Populate([In] [ComAliasName("cwbx.ULONG_PTR")] uint dqDataHandle, out int ReturnCode);
    }
}
