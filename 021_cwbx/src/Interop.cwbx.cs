/*
 * Declares managed wrappers for COM classes so .NET code can create and call them: data-error
 * lists, HTML download options, PC file settings and a download request that raises completion and
 * status events. No member has a managed body. Each extern method marked InternalCall is forwarded
 * by the runtime to the underlying COM object. DispId values let late-bound callers find a member
 * by number. MarshalAs settings fix how arguments cross the boundary: BStr for strings, Struct for
 * VARIANTs and Interface for COM pointers.
 */
namespace cwbx
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    /// <summary>
    /// ClassInterfaceType.None means no extra class interface is generated, so callers reach the
    /// object only through the interfaces listed after the colon.
    /// </summary>
    [ComImport, Guid("092EA4E8-1E84-11D3-9159-002035AE9B5D"), ClassInterface(ClassInterfaceType.None)]
    public class DatabaseDataErrorsClass : IcwbxDatabaseDataErrors, DatabaseDataErrors, IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard enumeration slot, and the custom marshaler wraps the COM
        /// enumerator it returns in a managed IEnumerator, so a foreach over this collection works.
        /// FRestricted hides the member from type-library browsers and scripting hosts but does not
        /// block managed calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        /// <summary>
        /// Records one data error by its kind plus the row and column where it occurred; both
        /// positions are plain ints that pass through unchecked on the managed side.
        /// </summary>
        [DispId(2), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Append([In] cwbdtDataErrorEnum Type, [In] int Row, [In] int Column);
    }

    [ComImport, Guid("35DD1AB9-0CAB-11D3-8392-C4CC6678F234"), ClassInterface(ClassInterfaceType.None)]
    public class DatabaseDownloadHTMLOptionsClass : IcwbxDatabaseDownloadHTMLOptions, DatabaseDownloadHTMLOptions
    {
        /// <summary>
        /// Both results come back as VARIANTs in out objects, so callers must cast them, and either
        /// one may hold a value of any type the COM side picks.
        /// </summary>
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetConversionType([MarshalAs(UnmanagedType.Struct)] out object conversionType, [MarshalAs(UnmanagedType.Struct)] out object characterSet);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x20)]
        public virtual extern void GetTemplate([MarshalAs(UnmanagedType.Struct)] out object templateFile, [MarshalAs(UnmanagedType.Struct)] out object templateTag);
        /// <summary>
        /// When characterSet is omitted the empty string default is marshalled as a BSTR, so the
        /// COM side always receives a string and never a missing argument.
        /// </summary>
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetConversionType([In] cwbdtHTMLConversionTypeEnum conversionType, [MarshalAs(UnmanagedType.BStr), In, Optional, DefaultParameterValue("")] string characterSet);
        /// <summary>
        /// Both strings are marshalled as BSTRs and neither has a default, so each call must supply
        /// a template file and a tag.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x22)]
        public virtual extern void SetTemplate([In, MarshalAs(UnmanagedType.BStr)] string templateFile, [MarshalAs(UnmanagedType.BStr), In] string templateTag);
    }

    /// <summary>
    /// DefaultMember("Name") makes Name the member that late-bound callers use when they refer to
    /// the object itself without naming a member.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), DefaultMember("Name"), Guid("1582B021-3F56-11D3-8392-ECC0749E73CB")]
    public class DatabaseDownloadPCFileClass : IcwbxDatabaseDownloadPCFile, DatabaseDownloadPCFile
    {
        /// <summary>
        /// Restricted like the other FRestricted members, so it is meant for internal use by the
        /// COM library and does not appear to scripting callers.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InactivateOptions();
    }

    /// <summary>
    /// FCanCreate lets callers create this class with new. ComSourceInterfaces names the outgoing
    /// event interface that the runtime hooks up through COM connection points; the string ends in
    /// two null characters to close the list of interface names.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("cwbx.IcwbxDatabaseDownloadRequestEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("35DD1AA3-0CAB-11D3-8392-C4CC6678F234")]
    public class DatabaseDownloadRequestClass : IcwbxDatabaseDownloadRequest2, DatabaseDownloadRequest, IcwbxDatabaseDownloadRequestEvents_Event, IcwbxDatabaseDownloadRequest
    {
        /// <summary>
        /// With no arguments this passes force as false and timeOut as 10. The unit of timeOut is
        /// decided by the COM side.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Cancel([In] bool force = false, [In] int timeOut = 10);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern void Download();
        /// <summary>
        /// A rowStatusInterval of 0 is the default. Completion and status are then reported through
        /// the DownloadComplete and StatusChanged events declared at the end of the class, so
        /// subscribe before calling this.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern void DownloadAsync([In] int rowStatusInterval = 0);
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void LoadRequest([MarshalAs(UnmanagedType.BStr), In] string fileName);
        /// <summary>
        /// overwriteIfExists defaults to true, so an existing file at fileName is replaced unless
        /// the caller passes false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern void SaveRequest([MarshalAs(UnmanagedType.BStr), In] string fileName, [In] bool overwriteIfExists = true);
        /// <summary>
        /// Explicit implementations of the interface's properties; a caller reaches them only
        /// through an IcwbxDatabaseDownloadRequest reference, not through the class type.
        /// </summary>
        extern DatabaseAS400File IcwbxDatabaseDownloadRequest.AS400File { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        extern bool IcwbxDatabaseDownloadRequest.Convert65535 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        extern Errors IcwbxDatabaseDownloadRequest.Errors { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        extern DatabaseFormatOptions IcwbxDatabaseDownloadRequest.format { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        extern bool IcwbxDatabaseDownloadRequest.LogDataErrorPositions { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        extern DatabaseDownloadPCFile IcwbxDatabaseDownloadRequest.pcFile { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Query is a VARIANT in both directions, so any value can be assigned and a read returns
        /// an object that must be cast.
        /// </summary>
        extern object IcwbxDatabaseDownloadRequest.Query { [MethodImpl(MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.Struct), In] set; [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Struct)] get; }
        extern bool IcwbxDatabaseDownloadRequest.StopOnTruncation { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        extern AS400System IcwbxDatabaseDownloadRequest.system { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }
        extern bool IcwbxDatabaseDownloadRequest.StopOnUntranslatableField { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        /// <summary>
        /// These duplicate the public methods above for callers using the interface type. Keep
        /// their signatures and defaults matching the interface, because the runtime binds
        /// interface calls by member order, not by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseDownloadRequest.Cancel([In] bool force = false, [In] int timeOut = 10);
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseDownloadRequest.Download();
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseDownloadRequest.DownloadAsync([In] int rowStatusInterval = 0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseDownloadRequest.LoadRequest([In, MarshalAs(UnmanagedType.BStr)] string fileName);
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseDownloadRequest.SaveRequest([In, MarshalAs(UnmanagedType.BStr)] string fileName, [In] bool overwriteIfExists = true);
        extern DatabaseUserLibraryList IcwbxDatabaseDownloadRequest.UserLibraryList { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        extern bool IcwbxDatabaseDownloadRequest.QueryDataTransferSyntax { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        extern bool IcwbxDatabaseDownloadRequest.UseFieldAlias { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        extern DatabaseTransferResults IcwbxDatabaseDownloadRequest.TransferResults { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Event subscription is done through explicit add_ and remove_ methods that the runtime
        /// links to the COM connection point; removing a handler that was never added goes to the
        /// same COM machinery.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseDownloadRequestEvents_Event.add_DownloadComplete(IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseDownloadRequestEvents_Event.remove_DownloadComplete(IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseDownloadRequestEvents_Event.add_StatusChanged(IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseDownloadRequestEvents_Event.remove_StatusChanged(IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler handler);
    }
}
