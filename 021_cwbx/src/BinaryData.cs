/*
 * Declares the COM contract for a byte buffer, plus a managed proxy class whose methods all run in
 * the native component registered under the class GUID. Read and Write move Length bytes starting
 * at index. The data goes through a single byte passed by reference, which interop hands over as a
 * pointer. IncrementLength and ClearLength change the buffer's recorded length.
 */
namespace cwbx {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("1D60C9E0-3644-11D4-92E2-002035AE9B5D")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface BinaryData {
        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FDisplayBind)]
        [DispId(2)]
        void Read([In] int index, [In] int Length, out byte Bytes);

        [TypeLibFunc(TypeLibFuncFlags.FRestricted | TypeLibFuncFlags.FDisplayBind)]
        [DispId(3)]
        void Write([In] int index, [In] int Length, [In] ref byte Bytes);

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(5)]
        void IncrementLength([In] int increment);

        [DispId(6)]
        void ClearLength();
    }

    [ClassInterface(ClassInterfaceType.None)]
    [Guid("1D60C9E2-3644-11D4-92E2-002035AE9B5D")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComImport]
    public class BinaryDataClass : IcwbxBinaryData, BinaryData {
        /// <summary>
        /// ComImport together with extern InternalCall means the runtime routes each call to the
        /// native object's interface. There is no managed body here to change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(2)]
        public virtual extern void Read([In] int index, [In] int Length, out byte Bytes);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void Write([In] int index, [In] int Length, [In] ref byte Bytes);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(5)]
        public virtual extern void IncrementLength([In] int increment);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void ClearLength();
    }
}
