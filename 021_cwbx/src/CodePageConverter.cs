/*
 * Exposes a native COM converter through one method, Convert. It takes a source value and returns
 * the converted target, and can also report the converted length, the error count and the index of
 * the first error. The proxy class has no managed logic and forwards the call to the object
 * registered under its GUID.
 */
namespace cwbx {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("3DEF9943-1673-11D2-849C-0004AC94E175")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface CodePageConverter {
        /// <summary>
        /// Every argument crosses as a VARIANT (UnmanagedType.Struct). Results therefore arrive as
        /// object and the caller must cast each one to the type it expects.
        /// </summary>
        [DispId(8)]
        void Convert([In] [MarshalAs(UnmanagedType.Struct)] object source, [MarshalAs(UnmanagedType.Struct)] out object target, [Optional] [MarshalAs(UnmanagedType.Struct)] out object convertedLength, [Optional] [MarshalAs(UnmanagedType.Struct)] out object numberOfErrors, [Optional] [MarshalAs(UnmanagedType.Struct)] out object firstErrorIndex);
    }

    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    [Guid("3DEF9945-1673-11D2-849C-0004AC94E175")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CodePageConverterClass : IcwbxCodePageConverter, CodePageConverter {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void Convert([In] [MarshalAs(UnmanagedType.Struct)] object source, [MarshalAs(UnmanagedType.Struct)] out object target, [Optional] [MarshalAs(UnmanagedType.Struct)] out object convertedLength, [Optional] [MarshalAs(UnmanagedType.Struct)] out object numberOfErrors, [Optional] [MarshalAs(UnmanagedType.Struct)] out object firstErrorIndex);
    }
}
