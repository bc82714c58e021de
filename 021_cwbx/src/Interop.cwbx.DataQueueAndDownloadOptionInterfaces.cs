/*
 * Declares .NET bindings for a COM type library's coclass and interfaces, covering a float
 * converter, binary data, client info, code page conversion, commands, data queues and their
 * sender info, upload creation settings, data error lists and three download option sets. No
 * member has a managed body: each is extern with InternalCall, so every call goes through the
 * runtime's COM interop to the registered component named by the type's GuidAttribute.
 * DispIdAttribute fixes the dispatch number that late-bound IDispatch callers use. MarshalAs
 * Struct carries values as VARIANTs, BStr as COM strings and Interface as interface pointers. A
 * failing HRESULT from any of these calls surfaces in managed code as an exception.
 */
namespace cwbx {
    
    
    /// <summary>
    /// ComImport class: creating it with new asks COM to activate the coclass registered under this
    /// GUID, and FCanCreate marks it creatable in the type library. ClassInterfaceType.None means
    /// no class interface is generated, so callers reach members only through the two listed
    /// interfaces. DefaultMemberAttribute names Length as the member that reflection invokes when
    /// it is given an empty member name.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("3DEF993E-1673-11D2-849C-0004AC94E175")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Reflection.DefaultMemberAttribute("Length")]
    public class FloatConverterClass : IcwbxFloatConverter, FloatConverter {
        
        /// <summary>
        /// The float goes across by value, and the result returns as a VARIANT that the marshaler
        /// turns into whatever managed type it holds, so callers must cast the returned object
        /// before using it as bytes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern object ToBytes([System.Runtime.InteropServices.InAttribute()] float pcData);
        
        /// <summary>
        /// Takes the byte form inside a VARIANT; a managed byte array passed here is marshaled as a
        /// SAFEARRAY within that VARIANT, and the float comes back by value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern float FromBytes([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object byteData);
    }

    /// <summary>
    /// FDual exposes the interface both by vtable and through IDispatch; FHidden keeps it out of
    /// type browsers and FRestricted keeps it from macro-level callers, and every member below is
    /// also marked restricted.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1D60C9E1-3644-11D4-92E2-002035AE9B5D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((((System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FRestricted) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxBinaryData {
        
        /// <summary>
        /// index and Length go in by value, and the result is written back through the single out
        /// byte that the marshaler pins for the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Read(
                        [System.Runtime.InteropServices.InAttribute()] int index, 
                        [System.Runtime.InteropServices.InAttribute()] int Length, 
                        out byte Bytes);
        
        /// <summary>
        /// Same argument order as Read, but the byte is passed by reference with InAttribute, so
        /// the marshaler treats it as input to the component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Write(
                        [System.Runtime.InteropServices.InAttribute()] int index, 
                        [System.Runtime.InteropServices.InAttribute()] int Length, 
                        [System.Runtime.InteropServices.InAttribute()] ref byte Bytes);
        
        /// <summary>
        /// Takes only a signed 32-bit increment by value; nothing comes back, so any failure can
        /// only show up as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void IncrementLength([System.Runtime.InteropServices.InAttribute()] int increment);
        
        /// <summary>
        /// Has no arguments and no result, so a caller can only see its effect through other
        /// members of the same object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ClearLength();
    }

    /// <summary>
    /// Dual, dispatchable interface with a single member, marked nonextensible so late-bound
    /// callers cannot add members at run time.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("86F9DB13-15D5-11D2-849C-0004AC94E175")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxClientInfo {
        
        /// <summary>
        /// SpecialName with a get_ prefix and an argument makes this the getter of a parameterized
        /// property, which C# cannot declare as a property, so managed code calls it as a method;
        /// pluginName crosses as a BSTR and the result returns as a bool.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool get_OpNavPluginInstallStatus([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string pluginName);
    }

    /// <summary>
    /// Dual, dispatchable interface with only Convert exposed here, which moves all its data
    /// through VARIANTs rather than typed arguments.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("3DEF9944-1673-11D2-849C-0004AC94E175")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxCodePageConverter {
        
        /// <summary>
        /// source and target both cross as VARIANTs, so a string or byte array can go in and the
        /// managed type of target depends on what the component returns. The three trailing out
        /// parameters are marked optional for late-bound callers, but a C# caller must still supply
        /// variables for them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Convert(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object source, 
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object target, 
                        [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object convertedLength, 
                        [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object numberOfErrors, 
                        [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object firstErrorIndex);
    }

    /// <summary>
    /// Dual, dispatchable interface whose only member here takes its input as a single string and
    /// returns nothing.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("86F9DB26-15D5-11D2-849C-0004AC94E175")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxCommand {
        
        /// <summary>
        /// commandText is marshaled as a BSTR; with no return value, a failed run is reported only
        /// by the exception raised from the component's HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Run([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string commandText);
    }

    /// <summary>
    /// DefaultMemberAttribute names QueueName as the default member for reflection-based
    /// invocation. Read, Peek and Write all pass queue data as VARIANTs, so the managed type of the
    /// data depends on what was written or what the component returns.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("86F9DB15-15D5-11D2-849C-0004AC94E175")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    [System.Reflection.DefaultMemberAttribute("QueueName")]
    public interface IcwbxDataQueue {
        
        /// <summary>
        /// The attributes object crosses as an interface pointer, and a null reference marshals as
        /// a null pointer. OptionalAttribute with no default lets late-bound callers omit it, while
        /// C# callers still pass a value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Create([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] cwbx.DataQueueAttributes dqAttributes);

        /// <summary>
        /// Has no arguments or result; any failure reaches the caller as an exception from the
        /// returned HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Delete();
        
        /// <summary>
        /// Optional with DefaultParameterValue(0) lets C# callers omit waitTime, which then passes
        /// 0. Peek and Read share the same parameters and return type, so code can switch between
        /// them without changing argument handling.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        object Peek(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(0)] int waitTime, 
                        [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object senderInfo);

        /// <summary>
        /// Same shape as Peek: the data returns as a VARIANT to be cast by the caller, and
        /// senderInfo receives a second VARIANT whose content type is set by the component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        object Read(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(0)] int waitTime, 
                        [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object senderInfo);
        
        /// <summary>
        /// dqData travels as a VARIANT, so a string goes as a BSTR and a byte array as a SAFEARRAY
        /// of bytes. commitBeforeReturn is passed as true when a C# caller leaves it out.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Write([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object dqData, [System.Runtime.InteropServices.InAttribute()] bool commitBeforeReturn=true);

        /// <summary>
        /// Takes no arguments and returns nothing, so its only visible outcome to the caller is
        /// success or an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// Returns the attributes as an interface pointer wrapped in a runtime callable wrapper;
        /// the same DataQueueAttributes type is what Create accepts, so a queried object can be
        /// passed back to Create.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        cwbx.DataQueueAttributes QueryAttributes();
    }

    /// <summary>
    /// DefaultMemberAttribute names UserProfileName as the default member, and the single member
    /// shown is restricted from macro-level callers.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("43E0F3E2-3DFA-11D2-8392-0004ACBA1FF2")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    [System.Reflection.DefaultMemberAttribute("UserProfileName")]
    public interface IcwbxDataQueueSenderInfo {

        /// <summary>
        /// dqDataHandle is a uint carrying the ULONG_PTR alias from the type library. The outcome
        /// comes back as an int in ReturnCode as well as through the call's HRESULT, so a caller
        /// must check both.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Populate(
                        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")] [System.Runtime.InteropServices.InAttribute()] uint dqDataHandle, 
                        out int ReturnCode);
    }

    /// <summary>
    /// Pairs a setter and a getter for the same six upload creation values, with setter and getter
    /// listing them in the same order.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("35DD1AAC-0CAB-11D3-8392-C4CC6678F234")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxDatabaseAS400File {
        
        /// <summary>
        /// Only createOption is required; C# callers may omit the rest, which then pass empty
        /// strings, cwbdtObjAuthReadWrite and a recordLength of 0. The text arguments cross as
        /// BSTRs and the two enums as their integer values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetUploadCreationInfo(
                        [System.Runtime.InteropServices.InAttribute()] cwbx.cwbdtAS400FileCreateEnum createOption, 
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string memberText="", 
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileText="", 
                        [System.Runtime.InteropServices.InAttribute()] cwbx.cwbdtObjectAuthorityEnum objectAuthority=cwbx.cwbdtObjectAuthorityEnum.cwbdtObjAuthReadWrite, 
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string createBasedOnFile="", 
                        [System.Runtime.InteropServices.InAttribute()] int recordLength=0);

        /// <summary>
        /// Returns the six values SetUploadCreationInfo accepts, in the same order, but each
        /// arrives as a VARIANT, so callers must cast them, for example createOption back to
        /// cwbdtAS400FileCreateEnum or recordLength to int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetUploadCreationInfo(
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object createOption, 
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object memberText, 
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object fileText, 
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object objectAuthority, 
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object createBasedOnFile, 
                        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] out object recordLength);
    }

    /// <summary>
    /// Deriving from IEnumerable lets a C# foreach walk the errors through the enumerator declared
    /// below.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("092EA4E7-1E84-11D3-9159-002035AE9B5D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)((System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxDatabaseDataErrors : System.Collections.IEnumerable {
        
        /// <summary>
        /// DispId -4 is the standard COM new-enum id. The custom marshaler wraps the component's
        /// IEnumVARIANT as a managed IEnumerator, and new hides the inherited GetEnumerator so
        /// calls bind to this dispatch entry.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMa" +
            "rshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        new System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Restricted member that takes an error type from cwbdtDataErrorEnum and a Row and Column
        /// as plain ints, all by value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Append(
                        [System.Runtime.InteropServices.InAttribute()] cwbx.cwbdtDataErrorEnum Type, 
                        [System.Runtime.InteropServices.InAttribute()] int Row, 
                        [System.Runtime.InteropServices.InAttribute()] int Column);
    }

    /// <summary>
    /// Hidden from type browsers but not restricted as a whole. It shares its property names and
    /// DispIds with the BIFF options interface further down, though each interface has its own
    /// GUID.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("092EA4E3-1E84-11D3-9159-002035AE9B5D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(((System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxDatabaseDownload123Options {
        
        /// <summary>
        /// Each property and both of its accessors carry the same DispId, so late-bound get and put
        /// calls reach the same dispatch entry.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool CreateExtraSheets {
            // Each accessor is its own extern entry point, so reading a property always makes a
            // call into the component instead of reading a cached value.
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// The enum crosses as its underlying integer value in both directions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        cwbx.cwbdtExistingOutputFileEnum ExistingFileOption {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// The getter returns a BSTR that is converted to a managed string, and the setter passes
        /// the value as a BSTR; a null string marshals as a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        string fileDescriptionFile {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Reading and writing both go through the component, so a value set here can be read back
        /// only by another call to the getter.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        bool HeadingsOnExtraSheets {
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Same get and set pattern as HeadingsOnExtraSheets, with its own DispId of 5.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        bool HeadingsOnFirstSheet {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Set-only and restricted, so managed code can write the value but cannot read it back.
        /// The value is a uint carrying the ULONG_PTR alias.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
        uint ReceiveInfo {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
            set;
        }
        
        /// <summary>
        /// Also set-only and restricted; with no getter, the current state can't be queried through
        /// this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        bool AsyncRequestActive {
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
    }

    /// <summary>
    /// Differs from the other two option sets by adding CodePage, IncludeLeadingZeros and
    /// TruncateSpaces, which shifts its restricted members up by one: ReceiveInfo is DispId 7 here
    /// but 6 in the other two.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("35DD1AB2-0CAB-11D3-8392-C4CC6678F234")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(((System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxDatabaseDownloadASCIIOptions {
        
        /// <summary>
        /// As in the other option sets, the bool crosses as the COM boolean type the marshaler uses
        /// by default.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool AppendEOFIndicator {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// CodePage is a plain signed 32-bit int on both get and set, with no enum or range check
        /// in the declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int CodePage {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Same enum type as ExistingFileOption in the other two option sets, but here at DispId 3
        /// instead of 2, so late-bound callers cannot reuse one number across the interfaces.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        cwbx.cwbdtExistingOutputFileEnum ExistingFileOption {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Same BSTR handling as the other option sets, at DispId 4 here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        string fileDescriptionFile {
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Both accessors go to the component, so the value comes from the component's state, not
        /// from a managed field.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        bool IncludeLeadingZeros {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Same get and set pattern as IncludeLeadingZeros, at DispId 6.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        bool TruncateSpaces {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Set-only and restricted like the ReceiveInfo in the other option sets, but dispatched as
        /// 7 here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
        uint ReceiveInfo {
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
            set;
        }
        
        /// <summary>
        /// Set-only and restricted, at DispId 8 here compared with 7 in the other option sets.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        bool AsyncRequestActive {
            [System.Runtime.InteropServices.DispIdAttribute(8)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
    }

    /// <summary>
    /// Member names and DispIds match IcwbxDatabaseDownload123Options, but casting a wrapper to
    /// this interface queries the object for this interface's own GUID. That cast succeeds only if
    /// the component supports this GUID, whatever the matching layout.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("35DD1AB4-0CAB-11D3-8392-C4CC6678F234")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(((System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDual) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible) 
                | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)))]
    public interface IcwbxDatabaseDownloadBIFFOptions {
        
        /// <summary>
        /// DispId 1, same as CreateExtraSheets in the 123 option set, so the same number dispatches
        /// to this property on either interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool CreateExtraSheets {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// The enum crosses as its integer value, at DispId 2 as in the 123 option set.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        cwbx.cwbdtExistingOutputFileEnum ExistingFileOption {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// A BSTR in both directions; the getter gives a new managed string on each call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        string fileDescriptionFile {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Read and written through the component on every access, with no managed copy held.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        bool HeadingsOnExtraSheets {
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(4)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Same pattern as HeadingsOnExtraSheets, at DispId 5.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        bool HeadingsOnFirstSheet {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
        
        /// <summary>
        /// Set-only and restricted, so the value can be written but never read back through this
        /// interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
        uint ReceiveInfo {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            [param: System.Runtime.InteropServices.ComAliasNameAttribute("cwbx.ULONG_PTR")]
            set;
        }
        
        /// <summary>
        /// Set-only and restricted; as with the other option sets, managed code has no getter to
        /// check whether it is set.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        bool AsyncRequestActive {
            [System.Runtime.InteropServices.DispIdAttribute(7)]
            [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FRestricted)]
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [param: System.Runtime.InteropServices.InAttribute()]
            set;
        }
    }
}
