/*
 * Declares managed wrappers for COM converters that turn numbers and text into byte data and back,
 * plus an enum of error codes. The long, packed, short and zoned converter classes are ComImport:
 * new activates the COM class registered under each Guid, and every extern method is forwarded by
 * the runtime, with strings marshaled as BSTR and byte data as VARIANT. StringConverterClass is
 * plain managed code that hands each call to its own HostStringConverter. ToBytes and FromBytes
 * are independent calls with no required order.
 */
#pragma warning disable 1591

namespace cwbx
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Reflection;
    using System;
    
    
    /// <summary>
    /// In a ComImport interface, the order in which methods are declared fixes their vtable slots,
    /// and the DispIds fix late-bound lookup. Both must keep matching the COM type library, so
    /// don't reorder or renumber these members.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Length")]
    [Guid("86F9DB2E-15D5-11D2-849C-0004AC94E175")]
    public interface IcwbxZonedConverter
    {
        /// <summary>
        /// The result arrives as a VARIANT unwrapped to object, so its static type says nothing
        /// about its contents; callers see whatever the COM object put there.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ToBytes([MarshalAs(UnmanagedType.BStr), In()] string pcData);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FromBytes([MarshalAs(UnmanagedType.Struct), In()] object byteData);
    }
    
    /// <summary>
    /// ClassInterfaceType.None means no extra class interface is generated. Members are reached
    /// only through the interfaces listed, and construction goes through COM activation by this
    /// Guid.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("3DEF993A-1673-11D2-849C-0004AC94E175")]
    [DefaultMember("Length")]
    [ComImport()]
    public class LongConverterClass : IcwbxLongConverter, LongConverter
    {
        /// <summary>
        /// Converts a 32-bit integer value to a byte array.
        /// </summary>
        /// <param name="pcData">
        /// The integer that is converted to the byte array.
        /// </param>
        /// <returns>
        /// The byte array that results from the numeric conversion of the pcData parameter.
        /// </returns>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ToBytes([In()] int pcData);
        
        /// <summary>
        /// Converts a byte array to a 32-bit integer value.
        /// </summary>
        /// <param name="byteData">
        /// Array of bytes that is converted to a numeric value with a 32-bit range.
        /// </param>
        /// <returns>
        /// The 32-bit integer that results from numerical conversion of the byteData parameter.
        /// </returns>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int FromBytes([MarshalAs(UnmanagedType.Struct), In()] object byteData);
    }
    
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("86F9DB2D-15D5-11D2-849C-0004AC94E175")]
    [DefaultMember("Length")]
    [ComImport()]
    public class PackedConverterClass : IcwbxPackedConverter, PackedConverter
    {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ToBytes([MarshalAs(UnmanagedType.BStr), In()] string pcData);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FromBytes([MarshalAs(UnmanagedType.Struct), In()] object byteData);
    }
    
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("3DEF9937-1673-11D2-849C-0004AC94E175")]
    [DefaultMember("Length")]
    [ComImport()]
    public class ShortConverterClass : IcwbxShortConverter, ShortConverter
    {
        /// <summary>
        /// The short and long converters use DispIds 2 and 3, zoned and packed use 3 and 4, and the
        /// string converter uses 4 and 5. Each id must equal its own interface's entry in the type
        /// library, not a shared numbering.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ToBytes([In()] short pcData);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short FromBytes([MarshalAs(UnmanagedType.Struct), In()] object byteData);
    }
    
    /// <summary>
    /// This class has no ComImport attribute and no extern members, so it runs as ordinary managed
    /// code. The COM attributes only shape how it appears when exposed to COM.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("3DEF9941-1673-11D2-849C-0004AC94E175")]
    [DefaultMember("Length")]
    public class StringConverterClass : IcwbxStringConverter, StringConverter
    {
        /// <summary>
        /// One converter is created with each instance and never replaced. Both methods pass
        /// straight through to it, so all conversion rules and exceptions come from
        /// HostStringConverter.
        /// </summary>
        readonly HostStringConverter host = new HostStringConverter();

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual object ToBytes([MarshalAs(UnmanagedType.BStr), In()] string pcData) => host.ToBytes(pcData);
        
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual string FromBytes([MarshalAs(UnmanagedType.Struct), In()] object byteData) => host.FromBytes(byteData);
    }
    
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("86F9DB2F-15D5-11D2-849C-0004AC94E175")]
    [DefaultMember("Length")]
    [ComImport()]
    public class ZonedConverterClass : IcwbxZonedConverter, ZonedConverter
    {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ToBytes([MarshalAs(UnmanagedType.BStr), In()] string pcData);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FromBytes([MarshalAs(UnmanagedType.Struct), In()] object byteData);
    }
    
    /// <summary>
    /// Every value is negative, which as an HRESULT means the failure bit is set. From
    /// cwbxEInvalidMethodParm to cwbxEObjStateNoLongerValid the values rise by one, except
    /// cwbxEPolicyRestriction, which lies below that run. Match on named members, not numeric
    /// ranges.
    /// </summary>
    [Guid("B1EA2133-1A8F-11D2-849C-0004AC94E175")]
    public enum cwbHResultEnum : int
    {
        cwbxEInvalidMethodParm = -2147212904,
        cwbxEInvalidPropertyParm = -2147212903,
        cwbxEInvalidPropertyValue = -2147212902,
        cwbxEObjectNotInitialized = -2147212901,
        cwbxEObjectAlreadyInitialized = -2147212900,
        cwbxEInvalidDQOrder = -2147212899,
        cwbxEDataTransferRequired = -2147212898,
        cwbxEUnsupportedXferRequest = -2147212897,
        cwbxEAsyncRequestActive = -2147212896,
        cwbxEPolicyRestriction = -2147213004,
        cwbxERequestTimedOut = -2147212895,
        cwbxECannotSetPropNow = -2147212894,
        cwbxEObjStateNoLongerValid = -2147212893,
    }
}
#pragma warning restore 1591
