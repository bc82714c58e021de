#pragma warning disable 1591

namespace cwbx {
    
    
    /// <summary>
    /// ComImport makes the runtime wrap an existing COM object instead of building a managed type.
    /// The Guid is the interface ID that QueryInterface receives when a wrapper is cast to this
    /// interface, so changing it makes the cast throw InvalidCastException. No InterfaceType is
    /// given, so the default dual layout applies and the vtable slots follow the declaration order
    /// below. Reordering, inserting or removing a member shifts every later slot, and calls then
    /// reach the wrong native method. The type library flags record the interface as dual,
    /// dispatchable and not extensible at run time.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("B337C0ED-8686-4427-833F-FF6800168197")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    public interface IcwbxDatabaseDownloadExcelXMLOptions {
        
        /// <summary>
        /// DISPID (1)
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        bool CreateExtraSheets {
            // The getter and setter share dispatch ID 1 with the property. Late-bound callers pick
            // one through IDispatch with the property-get or property-put flag, so this ID must
            // keep matching the component's type library. InternalCall only means that no managed
            // body exists.
            [System.Runtime.InteropServices.DispId(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // In marshals the flag only toward the component, and nothing is copied back. By COM
            // interop defaults a bool on a dual interface crosses as a VARIANT_BOOL, not as a
            // one-byte value.
            [System.Runtime.InteropServices.DispId(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (2)
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        cwbdtExistingOutputFileEnum ExistingFileOption {
            // The getter returns an enum declared elsewhere in this namespace, carried across the
            // boundary as its underlying integer.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // No managed check stands between the caller and the component, so an integer cast to
            // the enum that names no defined member is still sent unchanged.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (3)
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        string fileDescriptionFile {
            // The value crosses as a BSTR, the length-prefixed COM string type, and the marshaller
            // turns it into a managed string on return.
            [System.Runtime.InteropServices.DispId(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter sends the managed string as a BSTR with dispatch ID 3, the same ID the
            // getter uses. Any validation of the path happens inside the component.
            [System.Runtime.InteropServices.DispId(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// DISPID (4)
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        bool HeadingsOnExtraSheets {
            // HeadingsOnExtraSheets has no link in managed code to CreateExtraSheets. Each is read
            // and written by its own call, so any combination of the two can be sent.
            [System.Runtime.InteropServices.DispId(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter uses the same dispatch ID 4 as the property, so late-bound and
            // early-bound writes both reach the same native entry.
            [System.Runtime.InteropServices.DispId(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (5)
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        bool HeadingsOnFirstSheet {
            // HeadingsOnFirstSheet sits in the fifth vtable slot. Its dispatch ID, 5, happens to
            // match that position here, but that match does not hold for every member.
            [System.Runtime.InteropServices.DispId(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // Like the other setters, this one passes the flag by value with In, so nothing set by
            // the component flows back through the argument.
            [System.Runtime.InteropServices.DispId(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (6)
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
        uint ReceiveInfo {
            // ReceiveInfo has only a setter, so managed code can write it, but reading it does not
            // compile. FRestricted marks the accessor in the type library as not meant for
            // macro-language callers, yet early-bound C# calls through this interface still reach
            // it. ComAliasName keeps the library's ULONG_PTR name for the parameter.
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.InteropServices.DispId(6)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
            set;
        }
        
        /// <summary>
        /// DISPID (7)
        /// </summary>
        [System.Runtime.InteropServices.DispId(7)]
        bool AsyncRequestActive {
            // AsyncRequestActive is also write-only and restricted, and it uses dispatch ID 7 on
            // both the property and its setter. Reading it from managed code is not possible
            // through this interface.
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.InteropServices.DispId(7)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (8)
        /// </summary>
        [System.Runtime.InteropServices.DispId(8)]
        cwbdtFDFFormatEnum FileDescriptionFileFormat {
            // FileDescriptionFileFormat is declared last, so it takes the final vtable slot. Its
            // dispatch ID is 8, after the two restricted IDs 6 and 7, which shows that IDs and
            // slot order are kept separately.
            [System.Runtime.InteropServices.DispId(8)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The format setter sends an enum from this namespace as its integer value. No managed
            // code relates it to the string path under dispatch ID 3; the two are set by separate
            // calls.
            [System.Runtime.InteropServices.DispId(8)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
    }
    
    /// <summary>
    /// The HTML options use method pairs with dispatch IDs 31 to 34 instead of properties.
    /// SetConversionType and SetTemplate send values in, and GetConversionType and GetTemplate
    /// return the stored pair as two out objects, each marshalled from a VARIANT, so callers must
    /// check the runtime type before casting. SetConversionType's character set is optional with a
    /// default of "", so a call that gives only the conversion type passes "" as the second
    /// argument. The template strings both cross as BSTRs.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("35DD1AB8-0CAB-11D3-8392-C4CC6678F234")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    public interface IcwbxDatabaseDownloadHTMLOptions {
        
        /// <summary>
        /// DISPID (31)
        /// </summary>
        [System.Runtime.InteropServices.DispId(31)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetConversionType([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object conversionType, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object characterSet);
        
        /// <summary>
        /// DISPID (32)
        /// </summary>
        [System.Runtime.InteropServices.DispId(32)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetTemplate([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object templateFile, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] out object templateTag);
        
        /// <summary>
        /// DISPID (33)
        /// </summary>
        [System.Runtime.InteropServices.DispId(33)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetConversionType([System.Runtime.InteropServices.In()] cwbdtHTMLConversionTypeEnum conversionType, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue("")] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string characterSet);
        
        /// <summary>
        /// DISPID (34)
        /// </summary>
        [System.Runtime.InteropServices.DispId(34)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetTemplate([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string templateFile, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string templateTag);
    }
    
    /// <summary>
    /// The PC-file interface shown here holds one member, InactivateOptions, with dispatch ID 5. It
    /// takes no arguments and is restricted, so the type library hides it from macro-language
    /// callers while C# can still call it through this interface. DefaultMemberAttribute names Name
    /// as the member that late-bound clients use when the object is used without a member name. The
    /// IID comes from the Guid attribute even though it follows the other attributes; attribute
    /// order does not matter.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    [System.Reflection.DefaultMemberAttribute("Name")]
    [System.Runtime.InteropServices.Guid("1582B020-3F56-11D3-8392-ECC0749E73CB")]
    public interface IcwbxDatabaseDownloadPCFile {
        
        /// <summary>
        /// DISPID (5)
        /// </summary>
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InactivateOptions();
    }
    
    /// <summary>
    /// FHidden keeps this interface out of type-library browsers, but it can still be cast to and
    /// called. Its five members match the first five of IcwbxDatabaseDownloadPCOptions2 in order,
    /// type and dispatch ID, yet the two Guids differ, so a wrapper must be cast to each one
    /// separately. C# does not relate them by inheritance.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    [System.Runtime.InteropServices.Guid("35DD1AB0-0CAB-11D3-8392-C4CC6678F234")]
    public interface IcwbxDatabaseDownloadPCOptions {
        
        /// <summary>
        /// DISPID (1)
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        int CodePage {
            // CodePage is a plain 32-bit integer. No managed range check applies, so the component
            // alone decides which numbers it accepts.
            [System.Runtime.InteropServices.DispId(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter passes the code page by value with In. A rejected value would surface as
            // a COM error from this call, not as a managed validation failure.
            [System.Runtime.InteropServices.DispId(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (2)
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        cwbdtExistingOutputFileEnum ExistingFileOption {
            // ExistingFileOption uses dispatch ID 2 here, as it does in the Excel XML options. IDs
            // are defined per interface, though, so that match comes from the type library and not
            // from any shared base.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The enum value goes out as its integer, and no managed code limits it to the defined
            // members.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (3)
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        string fileDescriptionFile {
            // The BSTR return becomes a managed string. This property keeps dispatch ID 3 in all
            // three option interfaces that declare it.
            [System.Runtime.InteropServices.DispId(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // Both BStr and In apply to the setter's argument, so the string is sent in one
            // direction as a COM BSTR.
            [System.Runtime.InteropServices.DispId(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// DISPID (4)
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
        uint ReceiveInfo {
            // In this interface ReceiveInfo has dispatch ID 4, but in the Excel XML options it has
            // 6. Late-bound code must therefore use the ID of the interface it actually holds. The
            // property is again write-only and restricted.
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.InteropServices.DispId(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
            set;
        }
        
        /// <summary>
        /// DISPID (5)
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        bool AsyncRequestActive {
            // AsyncRequestActive here has dispatch ID 5 and no getter, which matches the PC
            // options 2 layout slot for slot.
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.InteropServices.DispId(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
    }
    
    /// <summary>
    /// IcwbxDatabaseDownloadPCOptions2 repeats the five members of IcwbxDatabaseDownloadPCOptions
    /// in the same order with the same IDs, then adds FileDescriptionFileFormat as slot six with
    /// dispatch ID 6. It is not marked hidden, unlike the first version. Code written against the
    /// earlier interface can move to this one without renumbering anything, but any new member must
    /// go after the existing ones to keep their slots.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    [System.Runtime.InteropServices.Guid("5994D077-F9FF-4E5E-97C4-6DB356D8C6A2")]
    public interface IcwbxDatabaseDownloadPCOptions2 {
        
        /// <summary>
        /// DISPID (1)
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        int CodePage {
            // The getter for dispatch ID 1 returns the code page as a signed 32-bit value.
            [System.Runtime.InteropServices.DispId(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter has the same ID and no managed validation, so negative or zero values are
            // passed on unchanged.
            [System.Runtime.InteropServices.DispId(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (2)
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        cwbdtExistingOutputFileEnum ExistingFileOption {
            // The ExistingFileOption getter reads the enum stored by the component.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter sends any enum value, including undefined ones, because the enum type
            // itself imposes no limit.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (3)
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        string fileDescriptionFile {
            // The description-file path comes back as a BSTR converted to a managed string.
            [System.Runtime.InteropServices.DispId(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The path setter shares dispatch ID 3 with its getter and sends the value as a BSTR.
            [System.Runtime.InteropServices.DispId(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// DISPID (4)
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
        uint ReceiveInfo {
            // This ReceiveInfo setter is write-only and restricted, and it keeps the ULONG_PTR
            // alias. It matches the first PC options interface, where it is also ID 4.
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.InteropServices.DispId(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
            set;
        }
        
        /// <summary>
        /// DISPID (5)
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        bool AsyncRequestActive {
            // The restricted write-only flag keeps dispatch ID 5, the same as in the earlier PC
            // options interface.
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.InteropServices.DispId(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (6)
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        cwbdtFDFFormatEnum FileDescriptionFileFormat {
            // The added format property, dispatch ID 6, is the only member absent from the older
            // PC options interface, so reading it requires a cast to this interface.
            [System.Runtime.InteropServices.DispId(6)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter sends the format enum as its integer value. No managed code ties it to
            // the string under dispatch ID 3.
            [System.Runtime.InteropServices.DispId(6)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
    }
    
    /// <summary>
    /// InterfaceIsIDispatch makes this a pure dispinterface, so the component calls a sink only
    /// through IDispatch::Invoke with these dispatch IDs. Member order does not matter here, but
    /// the IDs and parameter types must match. DownloadComplete, ID 1, carries one transfer status,
    /// and StatusChanged, ID 2, adds a VARIANT argument that arrives as object. The two delegates
    /// at the end of the namespace copy these signatures exactly, and ComVisible(false) keeps them
    /// from being exposed to COM.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("35DD1AA4-0CAB-11D3-8392-C4CC6678F234")]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IcwbxDatabaseDownloadRequestEvents {
        
        /// <summary>
        /// DISPID (1)
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DownloadComplete([System.Runtime.InteropServices.In()] cwbdtTransferStatusEnum status);
        
        /// <summary>
        /// DISPID (2)
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void StatusChanged([System.Runtime.InteropServices.In()] cwbdtTransferStatusEnum newStatus, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object statusInfo);
    }
    
    /// <summary>
    /// This hidden dual interface holds the full request. Dispatch IDs 1 to 10 and 16 to 19 are
    /// properties, and 11 to 15 are methods declared between them, so vtable order and ID order
    /// line up here. Cancel has two optional parameters, so Cancel() equals Cancel(false, 10).
    /// DownloadAsync's rowStatusInterval defaults to 0. SaveRequest's overwriteIfExists defaults to
    /// true, so SaveRequest(path) passes true. LoadRequest and SaveRequest take a file name as a
    /// BSTR.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    [System.Runtime.InteropServices.Guid("35DD1AA2-0CAB-11D3-8392-C4CC6678F234")]
    public interface IcwbxDatabaseDownloadRequest {
        
        /// <summary>
        /// DISPID (1)
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        DatabaseAS400File AS400File {
            // AS400File has only a getter, so callers get the component's object and change its
            // properties, but they cannot swap in another object. The Interface marshal returns a
            // runtime-callable wrapper around that COM pointer.
            [System.Runtime.InteropServices.DispId(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// DISPID (2)
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        bool Convert65535 {
            // Convert65535 is a read/write flag on dispatch ID 2, returned as a COM boolean.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter sends the flag by value. Its effect on the download is decided by the
            // component, not by anything in managed code.
            [System.Runtime.InteropServices.DispId(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (3)
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        Errors Errors {
            // Errors is read-only and returns an interface wrapper, so error details are read from
            // the object the component owns, not from a managed copy.
            [System.Runtime.InteropServices.DispId(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// DISPID (4)
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        DatabaseFormatOptions format {
            // format is read-only. Output settings are changed through the returned object and not
            // by replacing it.
            [System.Runtime.InteropServices.DispId(4)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// DISPID (5)
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        bool LogDataErrorPositions {
            // LogDataErrorPositions is read with the property-get call on dispatch ID 5.
            [System.Runtime.InteropServices.DispId(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter passes the flag with In, so it is sent one way.
            [System.Runtime.InteropServices.DispId(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (6)
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        DatabaseDownloadPCFile pcFile {
            // pcFile returns a DatabaseDownloadPCFile wrapper with no setter. The target file is
            // configured through that object.
            [System.Runtime.InteropServices.DispId(6)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// DISPID (7)
        /// </summary>
        [System.Runtime.InteropServices.DispId(7)]
        object Query {
            // Query is marshalled as a VARIANT, so the getter can return any value type the
            // component stored. Callers should test the runtime type before casting.
            [System.Runtime.InteropServices.DispId(7)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter also marshals through VARIANT. A managed object that the interop layer
            // cannot turn into a VARIANT fails inside the marshaller before the component is
            // called.
            [System.Runtime.InteropServices.DispId(7)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }
        
        /// <summary>
        /// DISPID (8)
        /// </summary>
        [System.Runtime.InteropServices.DispId(8)]
        bool StopOnTruncation {
            // StopOnTruncation is a read/write flag on dispatch ID 8.
            [System.Runtime.InteropServices.DispId(8)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter uses ID 8 with the property-put kind, sending the flag as a COM boolean.
            [System.Runtime.InteropServices.DispId(8)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (9)
        /// </summary>
        [System.Runtime.InteropServices.DispId(9)]
        AS400System system {
            // Unlike AS400File, system has a getter and a setter. The getter returns an interface
            // wrapper for the current system object.
            [System.Runtime.InteropServices.DispId(9)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // Setting system passes the COM interface pointer behind the given wrapper, so the
            // argument must be an object that exposes that interface to COM.
            [System.Runtime.InteropServices.DispId(9)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            set;
        }
        
        /// <summary>
        /// DISPID (10)
        /// </summary>
        [System.Runtime.InteropServices.DispId(10)]
        bool StopOnUntranslatableField {
            // StopOnUntranslatableField is another read/write flag, this one on dispatch ID 10.
            [System.Runtime.InteropServices.DispId(10)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // After this setter the interface switches to the methods with IDs 11 to 15, so this
            // is the last property slot before them.
            [System.Runtime.InteropServices.DispId(10)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (11)
        /// </summary>
        [System.Runtime.InteropServices.DispId(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Cancel([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(false)] [System.Runtime.InteropServices.In()] bool force, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(((int)(10)))] [System.Runtime.InteropServices.In()] int timeOut);
        
        /// <summary>
        /// DISPID (12)
        /// </summary>
        [System.Runtime.InteropServices.DispId(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Download();
        
        /// <summary>
        /// DISPID (13)
        /// </summary>
        [System.Runtime.InteropServices.DispId(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DownloadAsync([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(0)] [System.Runtime.InteropServices.In()] int rowStatusInterval);
        
        /// <summary>
        /// DISPID (14)
        /// </summary>
        [System.Runtime.InteropServices.DispId(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void LoadRequest([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// DISPID (15)
        /// </summary>
        [System.Runtime.InteropServices.DispId(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SaveRequest([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(true)] [System.Runtime.InteropServices.In()] bool overwriteIfExists);
        
        /// <summary>
        /// DISPID (16)
        /// </summary>
        [System.Runtime.InteropServices.DispId(16)]
        DatabaseUserLibraryList UserLibraryList {
            // UserLibraryList is read-only and returns a wrapper. Entries are changed through that
            // object, not by assigning a new list.
            [System.Runtime.InteropServices.DispId(16)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// DISPID (17)
        /// </summary>
        [System.Runtime.InteropServices.DispId(17)]
        bool QueryDataTransferSyntax {
            // QueryDataTransferSyntax uses dispatch ID 17 and follows the methods in vtable order.
            [System.Runtime.InteropServices.DispId(17)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter sends the flag by value under the same ID as the getter.
            [System.Runtime.InteropServices.DispId(17)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (18)
        /// </summary>
        [System.Runtime.InteropServices.DispId(18)]
        bool UseFieldAlias {
            // UseFieldAlias has dispatch ID 18 and a getter and setter like the other boolean
            // options.
            [System.Runtime.InteropServices.DispId(18)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The flag is sent one way. How it is applied during transfer depends on the
            // component.
            [System.Runtime.InteropServices.DispId(18)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.In()]
            set;
        }
        
        /// <summary>
        /// DISPID (19)
        /// </summary>
        [System.Runtime.InteropServices.DispId(19)]
        DatabaseTransferResults TransferResults {
            // TransferResults is read-only and returns an interface wrapper, the last member and
            // last vtable slot of this interface.
            [System.Runtime.InteropServices.DispId(19)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
    }
    
    /// <summary>
    /// IcwbxDatabaseDownloadRequest2 has its own Guid and declares only the five request methods,
    /// with dispatch IDs 11 to 15 and the same optional defaults as in
    /// IcwbxDatabaseDownloadRequest. Its first vtable slot is Cancel, while the full request
    /// interface begins with its properties, so the two interfaces cannot be swapped for
    /// early-bound calls. Callers need a separate cast to each one.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("C0AF132D-EEDE-4BDF-8D57-7CBDCD774E77")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible)]
    public interface IcwbxDatabaseDownloadRequest2 {
        
        /// <summary>
        /// DISPID (11)
        /// </summary>
        [System.Runtime.InteropServices.DispId(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Cancel([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(false)] [System.Runtime.InteropServices.In()] bool force, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(((int)(10)))] [System.Runtime.InteropServices.In()] int timeOut);
        
        /// <summary>
        /// DISPID (12)
        /// </summary>
        [System.Runtime.InteropServices.DispId(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Download();
        
        /// <summary>
        /// DISPID (13)
        /// </summary>
        [System.Runtime.InteropServices.DispId(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DownloadAsync([System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(0)] [System.Runtime.InteropServices.In()] int rowStatusInterval);
        
        /// <summary>
        /// DISPID (14)
        /// </summary>
        [System.Runtime.InteropServices.DispId(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void LoadRequest([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// DISPID (15)
        /// </summary>
        [System.Runtime.InteropServices.DispId(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SaveRequest([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(true)] [System.Runtime.InteropServices.In()] bool overwriteIfExists);
    }
    
    /// <param name="status">Transfer status</param>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void IcwbxDatabaseDownloadRequestEvents_DownloadCompleteEventHandler([System.Runtime.InteropServices.In()] cwbdtTransferStatusEnum status);
    
    /// <param name="newStatus">New transfer status</param>
    /// <param name="statusInfo">Additional information for the transfer status for the new status</param>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void IcwbxDatabaseDownloadRequestEvents_StatusChangedEventHandler([System.Runtime.InteropServices.In()] cwbdtTransferStatusEnum newStatus, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object statusInfo);
}
#pragma warning restore 1591
