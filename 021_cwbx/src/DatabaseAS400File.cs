/*
 * Declares a COM dual interface, and its native-backed proxy class, for storing and reading back
 * how a file is created on upload. SetUploadCreationInfo takes the creation option, member and
 * file text, object authority, a file to base the new one on, and a record length.
 * GetUploadCreationInfo returns those same six values in the same order, each as a VARIANT.
 */
namespace cwbx {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("35DD1AAB-0CAB-11D3-8392-C4CC6678F234")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface DatabaseAS400File {
        /// <summary>
        /// Only createOption is required. C# fills in the remaining defaults at each call site:
        /// empty strings, read-write object authority and a record length of 0. Late-bound callers
        /// get them from the type information instead.
        /// </summary>
        [DispId(1)]
        void SetUploadCreationInfo(
            [In] cwbdtAS400FileCreateEnum createOption,
            [In] [MarshalAs(UnmanagedType.BStr)] string memberText = "",
            [In] [MarshalAs(UnmanagedType.BStr)] string fileText = "",
            [In] cwbdtObjectAuthorityEnum objectAuthority = cwbdtObjectAuthorityEnum.cwbdtObjAuthReadWrite,
            [In] [MarshalAs(UnmanagedType.BStr)] string createBasedOnFile = "",
            [In] int recordLength = 0
        );

        /// <summary>
        /// Every output is typed object, so the caller must cast each value. For example,
        /// createOption is cast back to the enum and recordLength to a number before use.
        /// </summary>
        [DispId(4)]
        void GetUploadCreationInfo(
            [MarshalAs(UnmanagedType.Struct)] out object createOption,
            [MarshalAs(UnmanagedType.Struct)] out object memberText,
            [MarshalAs(UnmanagedType.Struct)] out object fileText,
            [MarshalAs(UnmanagedType.Struct)] out object objectAuthority,
            [MarshalAs(UnmanagedType.Struct)] out object createBasedOnFile,
            [MarshalAs(UnmanagedType.Struct)] out object recordLength
        );
    }

    [ClassInterface(ClassInterfaceType.None)]
    [Guid("35DD1AAD-0CAB-11D3-8392-C4CC6678F234")]
    [ComImport]
    public class DatabaseAS400FileClass : IcwbxDatabaseAS400File, DatabaseAS400File {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void SetUploadCreationInfo([In] cwbdtAS400FileCreateEnum createOption, [In] [MarshalAs(UnmanagedType.BStr)] string memberText = "", [In] [MarshalAs(UnmanagedType.BStr)] string fileText = "", [In] cwbdtObjectAuthorityEnum objectAuthority = cwbdtObjectAuthorityEnum.cwbdtObjAuthReadWrite, [In] [MarshalAs(UnmanagedType.BStr)] string createBasedOnFile = "", [In] int recordLength = 0);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void GetUploadCreationInfo([MarshalAs(UnmanagedType.Struct)] out object createOption, [MarshalAs(UnmanagedType.Struct)] out object memberText, [MarshalAs(UnmanagedType.Struct)] out object fileText, [MarshalAs(UnmanagedType.Struct)] out object objectAuthority, [MarshalAs(UnmanagedType.Struct)] out object createBasedOnFile, [MarshalAs(UnmanagedType.Struct)] out object recordLength);
    }
}
