#pragma warning disable 1591

namespace cwbx
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The DatabaseFormatOptions Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("35DD1AAB-0CAB-11D3-8392-C4CC6678F234")]
    public class DatabaseFormatOptionsClass : IcwbxDatabaseFormatOptions, DatabaseFormatOptions
    {
        /// <summary>
        /// Both results come back as VARIANTs boxed into object, so callers must cast them to
        /// whatever type the COM object stored. DispId 3 is the dispatch identifier that late-bound
        /// callers use to reach this method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void GetDateFormat([MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object format, [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object separator);

        /// <summary>
        /// Works like GetDateFormat. Format and separator arrive as boxed VARIANT values, not as
        /// the typed enums that SetTimeFormat takes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void GetTimeFormat([MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object format, [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object separator);

        /// <summary>
        /// The separator is optional. SetDateFormat(f) compiles as SetDateFormat(f,
        /// cwbdtDateSeparatorEnum.cwbdtDateSepNotSpecified), so a caller can set only the format.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void SetDateFormat([In()] cwbdtDateFormatEnum format, [In()] cwbdtDateSeparatorEnum separator = cwbdtDateSeparatorEnum.cwbdtDateSepNotSpecified);

        /// <summary>
        /// Has the same shape as SetDateFormat. C# copies the default separator into each calling
        /// site at compile time, so changing it here affects only callers compiled afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void SetTimeFormat([In()] cwbdtTimeFormatEnum format, [In()] cwbdtTimeSeparatorEnum separator = cwbdtTimeSeparatorEnum.cwbdtTimeSepNotSpecified);
    }
    
    /// <summary>
    /// The DatabaseQuerySettings Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("35DD1AA9-0CAB-11D3-8392-C4CC6678F234")]
    public class DatabaseQuerySettingsClass : IcwbxDatabaseQuerySettings, DatabaseQuerySettings
    {
        /// <summary>
        /// tableOrLangID is optional and is marshalled as a BSTR. Both values go to the COM object
        /// in a single call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void SetSortSequence([In()] cwbdtSortSequenceTypeEnum sortType, [In(), MarshalAs(UnmanagedType.BStr)] string tableOrLangID = "");

        /// <summary>
        /// Reads back what SetSortSequence writes, but as VARIANTs. The sort type therefore arrives
        /// as a boxed object rather than as cwbdtSortSequenceTypeEnum.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void GetSortSequence([MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object sortType, [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object tableOrLangID);
    }
    
    /// <summary>
    /// The DatabaseTransferResults Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("35DD1ABB-0CAB-11D3-8392-C4CC6678F234")]
    public class DatabaseTransferResultsClass : IcwbxDatabaseTransferResults, DatabaseTransferResults
    {
        /// <summary>
        /// FRestricted marks Clear and Populate as restricted in the type library, which hides them
        /// from macro languages. Managed code can still call them directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void Clear();

        /// <summary>
        /// ComAliasName records that the type library declares resultsInfo as cwbx.ULONG_PTR, while
        /// the managed signature carries it as uint.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void Populate([ComAliasName("cwbx.ULONG_PTR")] uint resultsInfo);
    }
    
    /// <summary>
    /// The DatabaseUploadBIFFOptions Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("4A8AFC52-A8D9-11D3-91F5-002035AE9B5D")]
    public class DatabaseUploadBIFFOptionsClass : IcwbxDatabaseUploadBIFFOptions2, DatabaseUploadBIFFOptions, IcwbxDatabaseUploadBIFFOptions
    {
        /// <summary>
        /// These are explicit interface implementations. They can be reached only after casting the
        /// object to IcwbxDatabaseUploadBIFFOptions, because the class exposes no public member by
        /// these names. Both accessors go to the COM object, so no managed field holds the value.
        /// </summary>
        extern bool IcwbxDatabaseUploadBIFFOptions.UploadExtraSheets
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }

        /// <summary>
        /// This property has only a setter and is restricted, so managed code can write it through
        /// the interface but cannot read it back.
        /// </summary>
        extern bool IcwbxDatabaseUploadBIFFOptions.AsyncRequestActive
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
            [param: In()]
            set;
        }

        /// <summary>
        /// SendInfo is also write-only. Both the property and its setter parameter carry the
        /// cwbx.ULONG_PTR alias, yet the value travels as uint.
        /// </summary>
        [ComAliasName("cwbx.ULONG_PTR")]
        extern uint IcwbxDatabaseUploadBIFFOptions.SendInfo
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
            [param: In()]
            [param: ComAliasName("cwbx.ULONG_PTR")]
            set;
        }
    }
    
    /// <summary>
    /// The DatabaseUploadPCFile Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("DC72E801-4F12-11D3-8392-CFA6284581C3")]
    [DefaultMember("Name")]
    public class DatabaseUploadPCFileClass : IcwbxDatabaseUploadPCFile, DatabaseUploadPCFile
    {
        /// <summary>
        /// InactivateOptions is the only member declared directly on this class.
        /// DefaultMember("Name") makes Name the member that late-bound callers reach when they use
        /// the object without naming a member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void InactivateOptions();
    }
    
    /// <summary>
    /// The DatabaseUploadRequest Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("35DD1AA6-0CAB-11D3-8392-C4CC6678F234")]
    [ComSourceInterfaces("cwbx.IcwbxDatabaseUploadRequestEvents\x0\x0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class DatabaseUploadRequestClass : IcwbxDatabaseUploadRequest2, DatabaseUploadRequest, IcwbxDatabaseUploadRequestEvents_Event, IcwbxDatabaseUploadRequest
    {
        /// <summary>
        /// Each IcwbxDatabaseUploadRequest method is declared twice in this class. These public
        /// virtual stubs serve calls made through a class reference, and the explicit
        /// implementations further down serve calls made through the interface. Both paths reach
        /// the same COM object. Their default arguments are identical, so callers that omit
        /// arguments see the same values on either path.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern void Cancel([In()] bool force = false, [In()] int timeOut = 10);

        /// <summary>
        /// fileName is marshalled as a BSTR. A failing HRESULT from the COM call is raised as a
        /// managed exception rather than returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern void LoadRequest([In(), MarshalAs(UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// The default for overwriteIfxists is true, so a plain SaveRequest(name) call passes true.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern void SaveRequest([In(), MarshalAs(UnmanagedType.BStr)] string fileName, [In()] bool overwriteIfxists = true);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void Upload();

        /// <summary>
        /// UploadAsync differs from Upload in its signature only by rowStatusInterval, which is 0
        /// when omitted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern void UploadAsync([In()] int rowStatusInterval = 0);

        /// <summary>
        /// Properties that return interfaces use UnmanagedType.Interface, so callers receive a
        /// runtime-callable wrapper around the COM object. Anything done through that wrapper acts
        /// on the COM object itself.
        /// </summary>
        extern DatabaseAS400File IcwbxDatabaseUploadRequest.AS400File
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Read/write flags such as Convert65535 forward both get and set to the COM object. The
        /// class keeps no copy, so a value read back is whatever the COM side reports.
        /// </summary>
        extern bool IcwbxDatabaseUploadRequest.Convert65535
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }

        /// <summary>
        /// Errors is the interface that ErrorsClass implements, so the members declared there apply
        /// to the returned object.
        /// </summary>
        extern Errors IcwbxDatabaseUploadRequest.Errors
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        extern bool IcwbxDatabaseUploadRequest.LogDataErrorPositions
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }

        /// <summary>
        /// pcFile and system keep the lower-case spelling of the interface members they implement,
        /// and callers must use that spelling after casting.
        /// </summary>
        extern DatabaseUploadPCFile IcwbxDatabaseUploadRequest.pcFile
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        extern bool IcwbxDatabaseUploadRequest.StopOnMissingData
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }

        extern bool IcwbxDatabaseUploadRequest.StopOnRounding
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }

        extern bool IcwbxDatabaseUploadRequest.StopOnTruncation
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            set;
        }

        /// <summary>
        /// system is the only interface-valued property here with a setter. The setter marshals the
        /// AS400System wrapper back to its COM interface pointer.
        /// </summary>
        extern AS400System IcwbxDatabaseUploadRequest.system
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }

        /// <summary>
        /// These explicit implementations serve callers that hold an IcwbxDatabaseUploadRequest
        /// reference. Unlike the public methods above, which declare DispIds 10 to 14, these carry
        /// no DispId here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseUploadRequest.Cancel([In()] bool force = false, [In()] int timeOut = 10);

        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseUploadRequest.LoadRequest([In(), MarshalAs(UnmanagedType.BStr)] string fileName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseUploadRequest.SaveRequest([In(), MarshalAs(UnmanagedType.BStr)] string fileName, [In()] bool overwriteIfxists = true);

        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseUploadRequest.Upload();

        [MethodImpl(MethodImplOptions.InternalCall)]
        extern void IcwbxDatabaseUploadRequest.UploadAsync([In()] int rowStatusInterval = 0);

        /// <summary>
        /// UserLibraryList and TransferResults return wrappers typed as the interfaces that
        /// DatabaseUserLibraryListClass and DatabaseTransferResultsClass implement.
        /// </summary>
        extern DatabaseUserLibraryList IcwbxDatabaseUploadRequest.UserLibraryList
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        extern DatabaseTransferResults IcwbxDatabaseUploadRequest.TransferResults
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        /// <summary>
        /// Adding a handler to the UploadComplete event of IcwbxDatabaseUploadRequestEvents_Event
        /// lands here. The runtime then connects the handler to the COM event source named in
        /// ComSourceInterfaces. That attribute's string is a null-separated list of interface names
        /// ended by a double null.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseUploadRequestEvents_Event.add_UploadComplete(IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseUploadRequestEvents_Event.remove_UploadComplete(IcwbxDatabaseUploadRequestEvents_UploadCompleteEventHandler handler);
        /// <summary>
        /// StatusChanged follows the same pattern. To stop notifications, a handler must be removed
        /// with a delegate equal to the one that was added.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseUploadRequestEvents_Event.add_StatusChanged(IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] extern void IcwbxDatabaseUploadRequestEvents_Event.remove_StatusChanged(IcwbxDatabaseUploadRequestEvents_StatusChangedEventHandler handler);
    }
    
    /// <summary>
    /// The DatabaseUserLibraryList Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("0B3B2CC1-4F03-11D3-8392-C2193F05062D")]
    public class DatabaseUserLibraryListClass : IcwbxDatabaseUserLibraryList, DatabaseUserLibraryList, System.Collections.IEnumerable
    {
        /// <summary>
        /// addBeforeSystemLibraries defaults to true, so Add(name) passes true. LibraryName is sent
        /// as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void Add([In(), MarshalAs(UnmanagedType.BStr)] string LibraryName, [In()] bool addBeforeSystemLibraries = true);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void Remove([In(), MarshalAs(UnmanagedType.BStr)] string LibraryName);

        /// <summary>
        /// SpecialName flags this method as accessor-style, and it is restricted. p1 is carried as
        /// uint under the cwbx.ULONG_PTR alias.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void set_XferInfo([In()] int xferType, [In(), ComAliasName("cwbx.ULONG_PTR")] uint p1);

        /// <summary>
        /// DispId -4 is DISPID_NEWENUM, the standard identifier for a COM collection's enumerator.
        /// The custom marshaler wraps the returned IEnumVARIANT in a managed IEnumerator, which
        /// lets foreach run over this class through IEnumerable. Each element arrives as object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// The DoubleConverter Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [Guid("3DEF993C-1673-11D2-849C-0004AC94E175")]
    [DefaultMember("Length")]
    public class DoubleConverterClass : IcwbxDoubleConverter, DoubleConverter
    {
        /// <summary>
        /// ToBytes returns a VARIANT as object, so callers must cast the result before use.
        /// DefaultMember("Length") makes Length the default member for late-bound callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ToBytes([In()] double pcData);

        /// <summary>
        /// byteData is sent as a VARIANT, so the caller's value is wrapped in one before the call.
        /// The double result comes back without any wrapping.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern double FromBytes([In(), MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object byteData);
    }
    
    /// <summary>
    /// The Error Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("3DEF994B-1673-11D2-849C-0004AC94E175")]
    [DefaultMember("Text")]
    public class ErrorClass : IcwbxError, Error
    {
        /// <summary>
        /// All three host message values come back in one call as VARIANT-boxed objects.
        /// DefaultMember("Text") makes Text the member a late-bound caller gets from the error
        /// object itself.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void GetHostMessageInfo([MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object hostMessageLibraryName, [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object hostMessageFileName, [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object hostSubstitutionText);

        /// <summary>
        /// This is the restricted write form of GetHostMessageInfo. Library and file names go as
        /// BSTRs, but the substitution text goes as a VARIANT, so it is not limited to a string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void PutHostMessageInfo(
            [In(), MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string hostMessageLibraryName,
            [In(), MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string hostMessageFileName,
            [In(), MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object hostMessageSubstText
            );
    }
    
    /// <summary>
    /// The Errors Class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    [Guid("FDE7ADBC-1A69-11D2-849C-0004AC94E175")]
    public class ErrorsClass : IcwbxErrors, Errors, System.Collections.IEnumerable
    {
        /// <summary>
        /// Uses the same DISPID_NEWENUM enumerator pattern as the library list, so foreach can walk
        /// the errors. Each item arrives as object and must be cast, for example to Error.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// RaiseError takes an integer code cwbRC and an optional function name passed as a BSTR.
        /// Like Clear, Populate and CopyErrors, it is restricted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void RaiseError([In()] int cwbRC, [In(), MarshalAs(UnmanagedType.BStr)] string functionName = "");

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void Clear();

        /// <summary>
        /// Populate takes only cwbRC, so the COM object must derive the collection's contents from
        /// that code alone.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void Populate([In()] int cwbRC);

        /// <summary>
        /// srcErrors is passed as a COM interface pointer. Passing a runtime-callable wrapper hands
        /// its underlying COM object to the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void CopyErrors([In(), MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Errors srcErrors);
    }
}
#pragma warning restore 1591
