/*
 * Imports the COM interfaces of a graph control so .NET code can set its data and appearance and
 * receive its notifications. _DGraph has two kinds of members. Per-index values are get_/set_
 * method pairs that take a short Index, with one DispId shared by both methods of a pair.
 * Whole-control values are properties, each with its own DispId. Strings cross as BSTRs and
 * object-typed properties as VARIANTs, so callers must check the runtime type before casting.
 * _DGraphEvents lists the callbacks the control raises, several with ref arguments a handler may
 * overwrite.
 */
namespace GraphsLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// _DGraph Interface
    /// </summary>
    [ComImport]
    [TypeLibType(4224)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [GuidAttribute("827E9F51-96A4-11CF-823E-000021570103")]
    public interface _DGraph {
        
        /// <summary>
        /// C# cannot declare a named property that takes an argument, so each indexed value appears
        /// as a get_ method and a set_ method. SpecialName marks them as accessors, and one DispId
        /// (158 here) ties them together. For example, set_Data(3, 12.5f) followed by get_Data(3)
        /// both reach DispId 158 with Index 3: the first as a property put, the second as a
        /// property get.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(158)]
        float get_Data(short Index);
        
        /// <summary>
        /// Index comes first and the new value p1 second in every setter of this pattern. Index is
        /// a 16-bit signed short, so an int loop counter must be cast, and values outside
        /// -32768..32767 cannot be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(158)]
        void set_Data(short Index, float p1);
        
        /// <summary>
        /// The returned BSTR is converted into a new managed string, so later writes through
        /// set_DataLabel do not change a string already read.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(159)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DataLabel(short Index);
        
        /// <summary>
        /// p1 is marshaled to a BSTR for the call. The getter and setter stay bound together only
        /// while both carry DispId 159.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(159)]
        void set_DataLabel(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// EBarDataMinus (160) and EBarDataPlus (161) are separate DispIds. Reading or writing one
        /// side is its own call and never touches the other through this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(160)]
        float get_EBarDataMinus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(160)]
        void set_EBarDataMinus(short Index, float p1);
        
        /// <summary>
        /// Shares DispId 161 with set_EBarDataPlus below. Changing the id on only one of the two
        /// methods would split the getter and setter onto different members.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(161)]
        float get_EBarDataPlus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(161)]
        void set_EBarDataPlus(short Index, float p1);
        
        /// <summary>
        /// EBarXPosMinus and EBarXPosPlus (162, 163) are float values addressed by the same short
        /// Index scheme as the data pair above.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(162)]
        float get_EBarXPosMinus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(162)]
        void set_EBarXPosMinus(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(163)]
        float get_EBarXPosPlus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(163)]
        void set_EBarXPosPlus(short Index, float p1);
        
        /// <summary>
        /// Extra carries a short rather than a float, so values with a fraction cannot pass through
        /// this pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(164)]
        short get_Extra(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(164)]
        void set_Extra(short Index, short p1);
        
        /// <summary>
        /// FName, FSize and FStyle (165 to 167) are three separately indexed members. Setting all
        /// three for one Index therefore takes three set_ calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(165)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_FName(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(165)]
        void set_FName(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// FSize is a short. The wider-named FSizeEx (205) further down is a separate indexed
        /// member with its own DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(166)]
        short get_FSize(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(166)]
        void set_FSize(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(167)]
        short get_FStyle(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(167)]
        void set_FStyle(short Index, short p1);
        
        /// <summary>
        /// Label (168) and Legend (169) are indexed BSTR strings, read and written one Index at a
        /// time.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(168)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_Label(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(168)]
        void set_Label(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(169)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_Legend(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(169)]
        void set_Legend(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// OverlayData (170) is the only overlay member in the contiguous 157–180 range.
        /// OverlayExtra, OverlayXPos and OverlayTrendSet sit later at 196, 197 and 200.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(170)]
        float get_OverlayData(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(170)]
        void set_OverlayData(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(171)]
        short get_Pattern(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(171)]
        void set_Pattern(short Index, short p1);
        
        /// <summary>
        /// SDKInfo is read-only here: no set_SDKInfo exists, so DispId 172 can only be queried.
        /// Numbering then continues with Symbol at 173.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(172)]
        float get_SDKInfo(short Index);
        
        /// <summary>
        /// Symbol, Pattern and Tool all exchange short values through the same Index-then-value
        /// calling order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(173)]
        short get_Symbol(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(173)]
        void set_Symbol(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(174)]
        short get_Tool(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(174)]
        void set_Tool(short Index, short p1);
        
        /// <summary>
        /// XPos (175) is a float per Index and is distinct from the object-valued XPosData property
        /// (117).
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(175)]
        float get_XPos(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(175)]
        void set_XPos(short Index, float p1);
        
        /// <summary>
        /// YLabel (176) and ZLabel (177) are BSTR strings. ZPos (178) is the float counterpart of
        /// XPos.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(176)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_YLabel(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(176)]
        void set_YLabel(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(177)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ZLabel(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(177)]
        void set_ZLabel(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(178)]
        float get_ZPos(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(178)]
        void set_ZPos(short Index, float p1);
        
        /// <summary>
        /// PrintInfo is the only indexed member whose value is a 32-bit int; every other indexed
        /// member uses float, short or string.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(179)]
        int get_PrintInfo(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(179)]
        void set_PrintInfo(short Index, int p1);
        
        /// <summary>
        /// DataField (180) closes the first indexed range. The next indexed DispIds resume at 195,
        /// after scalar properties took 181–194.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(180)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DataField(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(180)]
        void set_DataField(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// MapRefString (195) is indexed and string-typed. MapRefStrings (187) is a separate scalar
        /// member typed object.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(195)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MapRefString(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(195)]
        void set_MapRefString(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// OverlayExtra (196) pairs by id and type with the non-overlay Extra (164). Both are
        /// shorts reached per Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(196)]
        short get_OverlayExtra(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(196)]
        void set_OverlayExtra(short Index, short p1);
        
        /// <summary>
        /// OverlayXPos (197) mirrors XPos (175) for the overlay, again as a float per Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(197)]
        float get_OverlayXPos(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(197)]
        void set_OverlayXPos(short Index, float p1);
        
        /// <summary>
        /// TrendSet (198) is indexed and short-typed. The scalar TrendSets (193) is a different
        /// DispId and is not reached by these calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(198)]
        short get_TrendSet(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(198)]
        void set_TrendSet(short Index, short p1);
        
        /// <summary>
        /// XPosField (199) is the indexed string counterpart of the scalar XPosFields (194). Each
        /// needs its own call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(199)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_XPosField(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(199)]
        void set_XPosField(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// OverlayTrendSet (200) is the last member of the second indexed range. Indexed ids resume
        /// only at 204.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(200)]
        short get_OverlayTrendSet(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(200)]
        void set_OverlayTrendSet(short Index, short p1);
        
        /// <summary>
        /// EnhFontBehavior (204) and FSizeEx (205) are indexed. The scalar EnhancedFontBehavior
        /// (201) and FontSizeEx (202) are separate ids, so writing one form does not go through the
        /// other.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(204)]
        short get_EnhFontBehavior(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(204)]
        void set_EnhFontBehavior(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(205)]
        short get_FSizeEx(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(205)]
        void set_FSizeEx(short Index, short p1);
        
        /// <summary>
        /// Color has the lowest indexed DispId (157) although it is declared last. Members bind by
        /// id, so declaration order can change freely, but changing an id rebinds the member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(157)]
        short get_Color(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(157)]
        void set_Color(short Index, short p1);
        
        /// <summary>
        /// The scalar properties below are reached by DispId alone, like the indexed pairs above;
        /// the negative ids -514, -515 and -504 are the standard ids for Enabled, hWnd and
        /// BorderStyle.
        /// </summary>
        [DispId(-514)]
        bool Enabled { get; set; }
        
        /// <summary>
        /// The window handle arrives as a 32-bit int, not an IntPtr. APIs that expect IntPtr need
        /// it wrapped, for example new IntPtr(graph.hWnd).
        /// </summary>
        [DispId(-515)]
        int hWnd { get; set; }
        
        [DispId(-504)]
        short BorderStyle { get; set; }
        
        /// <summary>
        /// Enum-typed properties such as AutoInc carry the enum's integral value across the call.
        /// The caller sees a typed constant rather than a raw number.
        /// </summary>
        [DispId(2)]
        AutoIncConstants AutoInc { get; set; }
        
        /// <summary>
        /// For string properties, MarshalAs sits on each accessor: [return:] on get and [param:] on
        /// set. Both directions then use BSTR.
        /// </summary>
        [DispId(3)]
        string Backdrop { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(4)]
        BackdropStyleConstants BackdropStyle { get; set; }
        
        /// <summary>
        /// Background, Foreground and the Cage colors are plain shorts, not System.Drawing.Color
        /// values, and the code shown does no conversion.
        /// </summary>
        [DispId(5)]
        short Background { get; set; }
        
        [DispId(6)]
        BackgroundStyleConstants BackgroundStyle { get; set; }
        
        [DispId(7)]
        BackgroundUseConstants BackgroundUse { get; set; }
        
        [DispId(8)]
        string BottomTitle { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(9)]
        short CageEdgeColor { get; set; }
        
        [DispId(10)]
        CageFlipConstants CageFlip { get; set; }
        
        [DispId(11)]
        CageStyleConstants CageStyle { get; set; }
        
        [DispId(12)]
        short CageWallColor { get; set; }
        
        /// <summary>
        /// MarshalAs(UnmanagedType.Struct) on an object property marshals it as a VARIANT.
        /// ColorData can therefore come back as any VARIANT-compatible type, and callers must test
        /// it before casting.
        /// </summary>
        [DispId(13)]
        object ColorData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        /// <summary>
        /// CtlVersion is declared with both get and set, like every other string property in this
        /// interface.
        /// </summary>
        [DispId(14)]
        string CtlVersion { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(15)]
        short CurveOrder { get; set; }
        
        [DispId(16)]
        short CurveSteps { get; set; }
        
        [DispId(17)]
        CurveTypeConstants CurveType { get; set; }
        
        [DispId(18)]
        DataLabelsConstants DataLabels { get; set; }
        
        /// <summary>
        /// DataLabelText is object-typed, unlike the per-Index string get_DataLabel (DispId 159).
        /// The two are separate members with separate ids.
        /// </summary>
        [DispId(19)]
        object DataLabelText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(20)]
        DataResetConstants DataReset { get; set; }
        
        [DispId(21)]
        DrawModeConstants DrawMode { get; set; }
        
        [DispId(22)]
        DrawStyleConstants DrawStyle { get; set; }
        
        /// <summary>
        /// EBarGraphDataMinus and EBarGraphDataPlus (23, 24) are VARIANT-typed scalars, distinct
        /// from the indexed float pairs at 160 and 161.
        /// </summary>
        [DispId(23)]
        object EBarGraphDataMinus { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(24)]
        object EBarGraphDataPlus { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(25)]
        EBarSourceConstants EBarSource { get; set; }
        
        [DispId(26)]
        EBarStyleConstants EBarStyle { get; set; }
        
        [DispId(27)]
        EBarUseConstants EBarUse { get; set; }
        
        /// <summary>
        /// EBarValue is a single float for the whole control, with no Index argument.
        /// </summary>
        [DispId(28)]
        float EBarValue { get; set; }
        
        [DispId(29)]
        object EBarXPosDataMinus { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(30)]
        object EBarXPosDataPlus { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(31)]
        short Elevation { get; set; }
        
        [DispId(32)]
        object ExtraData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(33)]
        short FontFamily { get; set; }
        
        [DispId(34)]
        string FontName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(35)]
        short FontSize { get; set; }
        
        [DispId(36)]
        FontStyleConstants FontStyle { get; set; }
        
        [DispId(37)]
        FontUseConstants FontUse { get; set; }
        
        [DispId(38)]
        short Foreground { get; set; }
        
        [DispId(39)]
        ForegroundUseConstants ForegroundUse { get; set; }
        
        [DispId(40)]
        string GraphCaption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// GraphData (41) is a VARIANT property. The per-point float get_Data/set_Data pair uses
        /// DispId 158, so the two are reached by different ids.
        /// </summary>
        [DispId(41)]
        object GraphData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        /// <summary>
        /// GraphStyle is a raw short, while GraphType just below is enum-typed. Only the latter
        /// gives callers named constants.
        /// </summary>
        [DispId(42)]
        short GraphStyle { get; set; }
        
        [DispId(43)]
        string GraphTitle { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(44)]
        GraphTypeConstants GraphType { get; set; }
        
        [DispId(45)]
        GridLineStyleConstants GridLineStyle { get; set; }
        
        [DispId(46)]
        GridStyleConstants GridStyle { get; set; }
        
        [DispId(47)]
        string HelpFile { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(48)]
        HotConstants Hot { get; set; }
        
        [DispId(49)]
        short HotButton { get; set; }
        
        /// <summary>
        /// HWin (50) is a separate int property from hWnd (-515), each with its own DispId.
        /// </summary>
        [DispId(50)]
        int HWin { get; set; }
        
        [DispId(51)]
        string ImageFile { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(52)]
        IndexStyleConstants IndexStyle { get; set; }
        
        [DispId(53)]
        short LabelEvery { get; set; }
        
        [DispId(54)]
        LabelsConstants Labels { get; set; }
        
        [DispId(55)]
        LabelStyleConstants LabelStyle { get; set; }
        
        [DispId(56)]
        object LabelText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(57)]
        string LeftTitle { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(58)]
        LeftTitleStyleConstants LeftTitleStyle { get; set; }
        
        [DispId(59)]
        LegendPosConstants LegendPos { get; set; }
        
        [DispId(60)]
        short LegendSize { get; set; }
        
        [DispId(61)]
        LegendStyleConstants LegendStyle { get; set; }
        
        [DispId(62)]
        object LegendText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(63)]
        LineStatsConstants LineStats { get; set; }
        
        [DispId(64)]
        MousePointerConstants MousePointer { get; set; }
        
        [DispId(65)]
        short NMView { get; set; }
        
        /// <summary>
        /// NumPoints and NumSets are shorts, so counts above 32767 cannot be expressed through
        /// them.
        /// </summary>
        [DispId(66)]
        short NumPoints { get; set; }
        
        [DispId(67)]
        short NumSets { get; set; }
        
        [DispId(68)]
        short NView { get; set; }
        
        [DispId(69)]
        short NWin { get; set; }
        
        [DispId(70)]
        short OverlayColor { get; set; }
        
        [DispId(71)]
        OverlayGraphConstants OverlayGraph { get; set; }
        
        [DispId(72)]
        object OverlayGraphData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(73)]
        OverlayGraphStyleConstants OverlayGraphStyle { get; set; }
        
        [DispId(74)]
        OverlayGraphTypeConstants OverlayGraphType { get; set; }
        
        [DispId(75)]
        short OverlayPattern { get; set; }
        
        [DispId(76)]
        OverlayPatternedLinesConstants OverlayPatternedLines { get; set; }
        
        [DispId(77)]
        OverlaySymbolConstants OverlaySymbol { get; set; }
        
        [DispId(78)]
        OverlayThickLinesConstants OverlayThickLines { get; set; }
        
        [DispId(79)]
        PaletteConstants Palette { get; set; }
        
        [DispId(80)]
        object PatternData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(81)]
        PatternedLinesConstants PatternedLines { get; set; }
        
        [DispId(82)]
        short Perspective { get; set; }
        
        /// <summary>
        /// Picture uses stdole.IPictureDisp, a COM picture object. A System.Drawing.Image cannot be
        /// assigned to it directly.
        /// </summary>
        [DispId(83)]
        stdole.IPictureDisp Picture { get; set; }
        
        [DispId(84)]
        PrintStyleConstants PrintStyle { get; set; }
        
        [DispId(85)]
        string PropertyCaption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(86)]
        PropertyPagesConstants PropertyPages { get; set; }
        
        /// <summary>
        /// QuickData (87) and _QuickData (0) are declared as two string properties with different
        /// DispIds.
        /// </summary>
        [DispId(87)]
        string QuickData { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// DispId 0 is the COM default member, so a late-bound read or write of the control's value
        /// with no member name reaches _QuickData.
        /// </summary>
        [DispId(0)]
        string _QuickData { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(88)]
        RandomDataConstants RandomData { get; set; }
        
        [DispId(89)]
        string RightTitle { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(90)]
        RightTitleStyleConstants RightTitleStyle { get; set; }
        
        [DispId(91)]
        short Rotation { get; set; }
        
        [DispId(92)]
        SDKMouseConstants SDKMouse { get; set; }
        
        [DispId(93)]
        SDKPaintConstants SDKPaint { get; set; }
        
        [DispId(94)]
        SeeThruConstants SeeThru { get; set; }
        
        /// <summary>
        /// StackedTabs holds DispId 1 even though it is declared among ids in the nineties, since
        /// binding uses the id and not the position.
        /// </summary>
        [DispId(1)]
        bool StackedTabs { get; set; }
        
        [DispId(95)]
        short SurfaceColorMax { get; set; }
        
        [DispId(96)]
        short SurfaceColorMin { get; set; }
        
        [DispId(97)]
        short SurfaceWallColor { get; set; }
        
        [DispId(98)]
        object SymbolData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(99)]
        short SymbolSize { get; set; }
        
        [DispId(100)]
        ThickLinesConstants ThickLines { get; set; }
        
        /// <summary>
        /// ThisPoint and ThisSet are shorts read and written as scalars, without the Index argument
        /// the get_/set_ pairs take.
        /// </summary>
        [DispId(101)]
        short ThisPoint { get; set; }
        
        [DispId(102)]
        short ThisSet { get; set; }
        
        [DispId(103)]
        short TickEvery { get; set; }
        
        [DispId(104)]
        TicksConstants Ticks { get; set; }
        
        [DispId(105)]
        ToolbarConstants Toolbar { get; set; }
        
        [DispId(106)]
        ToolStatConstants ToolStat { get; set; }
        
        [DispId(107)]
        True3DConstants True3D { get; set; }
        
        [DispId(108)]
        short True3DDepth { get; set; }
        
        [DispId(109)]
        short True3DXGap { get; set; }
        
        [DispId(110)]
        short True3DZGap { get; set; }
        
        /// <summary>
        /// The X, Y and Z axis limits are floats. Tick counts such as XAxisTicks are shorts.
        /// </summary>
        [DispId(111)]
        float XAxisMax { get; set; }
        
        [DispId(112)]
        float XAxisMin { get; set; }
        
        [DispId(113)]
        short XAxisMinorTicks { get; set; }
        
        [DispId(114)]
        XAxisPosConstants XAxisPos { get; set; }
        
        [DispId(115)]
        XAxisStyleConstants XAxisStyle { get; set; }
        
        [DispId(116)]
        short XAxisTicks { get; set; }
        
        /// <summary>
        /// XPosData is VARIANT-typed, so a caller must inspect what it holds before use.
        /// </summary>
        [DispId(117)]
        object XPosData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(118)]
        float YAxisMax { get; set; }
        
        [DispId(119)]
        float YAxisMin { get; set; }
        
        [DispId(120)]
        short YAxisMinorTicks { get; set; }
        
        [DispId(121)]
        YAxisPosConstants YAxisPos { get; set; }
        
        [DispId(122)]
        YAxisStyleConstants YAxisStyle { get; set; }
        
        [DispId(123)]
        short YAxisTicks { get; set; }
        
        [DispId(124)]
        YAxisUseConstants YAxisUse { get; set; }
        
        [DispId(125)]
        object YLabelText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(126)]
        float ZAxisMax { get; set; }
        
        [DispId(127)]
        float ZAxisMin { get; set; }
        
        [DispId(128)]
        ZAxisStyleConstants ZAxisStyle { get; set; }
        
        [DispId(129)]
        short ZAxisTicks { get; set; }
        
        [DispId(130)]
        object ZLabelText { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(131)]
        object ZPosData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(132)]
        string DataFields { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// DataSource is typed as ICursor rather than object, so any value assigned must already be
        /// cast to ICursor. The interface declares no members to call on it.
        /// </summary>
        [DispId(133)]
        ICursor DataSource { get; set; }
        
        [DispId(134)]
        string GraphFile { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(135)]
        string GraphName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(136)]
        string LabelField { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(137)]
        string LegendField { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(138)]
        short Bar2DGap { get; set; }
        
        [DispId(139)]
        ClipGraphConstants ClipGraph { get; set; }
        
        [DispId(140)]
        string DataLabelFormat { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(141)]
        string LabelXFormat { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(142)]
        string LabelYFormat { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(143)]
        string LabelZFormat { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(144)]
        short LimitFillPattern { get; set; }
        
        [DispId(145)]
        string LimitHighLabel { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(146)]
        float LimitHighValue { get; set; }
        
        [DispId(147)]
        short LimitLinePattern { get; set; }
        
        [DispId(148)]
        LimitLinesConstants LimitLines { get; set; }
        
        [DispId(149)]
        string LimitLowLabel { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(150)]
        float LimitLowValue { get; set; }
        
        [DispId(151)]
        short NewLineChar { get; set; }
        
        [DispId(152)]
        short RangeMax { get; set; }
        
        [DispId(153)]
        short RangeMin { get; set; }
        
        [DispId(154)]
        SmartLabelsConstants SmartLabels { get; set; }
        
        [DispId(155)]
        MissingDataConstants MissingData { get; set; }
        
        /// <summary>
        /// ISVDataSource is a VARIANT property, unlike DataSource above, and accepts any
        /// VARIANT-compatible value.
        /// </summary>
        [DispId(156)]
        object ISVDataSource { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        /// <summary>
        /// LabelXDateInc and LabelXDateStart are BSTR strings. LabelXType (183) beside them is
        /// enum-typed.
        /// </summary>
        [DispId(181)]
        string LabelXDateInc { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(182)]
        string LabelXDateStart { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(183)]
        LabelXTypeConstants LabelXType { get; set; }
        
        [DispId(184)]
        string MapFile { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(185)]
        MapFormatConstants MapFormat { get; set; }
        
        [DispId(186)]
        string MapName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// MapRefStrings is a VARIANT. Reading it gives an object whose runtime type the caller
        /// must check.
        /// </summary>
        [DispId(187)]
        object MapRefStrings { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(188)]
        MissingLineModeConstants MissingLineMode { get; set; }
        
        [DispId(189)]
        object OverlayExtraData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        /// <summary>
        /// OverlayTrendSets (190) is a scalar short, separate from the indexed OverlayTrendSet
        /// (200).
        /// </summary>
        [DispId(190)]
        short OverlayTrendSets { get; set; }
        
        [DispId(191)]
        object OverlayXPosData { [return: MarshalAs(UnmanagedType.Struct)] get; [param: MarshalAs(UnmanagedType.Struct)] set; }
        
        [DispId(192)]
        TickStyleConstants TickStyle { get; set; }
        
        [DispId(193)]
        short TrendSets { get; set; }
        
        [DispId(194)]
        string XPosFields { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// EnhancedFontBehavior (201) and FontSizeEx (202) are scalar shorts, separate from the
        /// indexed 204/205 pair.
        /// </summary>
        [DispId(201)]
        short EnhancedFontBehavior { get; set; }
        
        [DispId(202)]
        short FontSizeEx { get; set; }
        
        /// <summary>
        /// ImageFileCompression is a short, set alongside the string ImageFile (51) through its own
        /// DispId.
        /// </summary>
        [DispId(203)]
        short ImageFileCompression { get; set; }
        
        /// <summary>
        /// ADODataSource, ADODataTable and ADOWhereClause (206 to 208) are three independent BSTR
        /// strings, each set by its own call.
        /// </summary>
        [DispId(206)]
        string ADODataSource { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(207)]
        string ADODataTable { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        [DispId(208)]
        string ADOWhereClause { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// BarGradients (209) and GanttGradients (210) carry the highest DispIds here, and both are
        /// short-typed.
        /// </summary>
        [DispId(209)]
        short BarGradients { get; set; }
        
        [DispId(210)]
        short GanttGradients { get; set; }
    }
    
    /// <summary>
    /// The data cursor a bound graph reads its values from (the DataSource property). No member of
    /// it is called here.
    /// </summary>
    public interface ICursor {
    }
    
    /// <summary>
    /// _DGraphEvents Interface
    /// </summary>
    [ComImport]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [GuidAttribute("827E9F52-96A4-11CF-823E-000021570103")]
    [TypeLibType(4096)]
    public interface _DGraphEvents {
        
        /// <summary>
        /// HotHit passes HitSet and HitPoint by ref. A handler sees the values the control sent and
        /// may overwrite them before returning.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void HotHit(ref short HitSet, ref short HitPoint);
        
        /// <summary>
        /// SDKHit hands over a single ref short region value.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void SDKHit(ref short HitRegion);
        
        /// <summary>
        /// SDKPaint takes no arguments. It shares its name with the _DGraph property SDKPaint (93),
        /// but the two belong to different interfaces, so they do not clash.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void SDKPaint();
        
        /// <summary>
        /// SDKPress passes a ref short status followed by four ref doubles, in the order PressX,
        /// PressY, PressDataX, PressDataY.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void SDKPress(ref short PressStatus, ref double PressX, ref double PressY, ref double PressDataX, ref double PressDataY);
        
        /// <summary>
        /// SDKTrack has the same four-double layout as SDKPress but no status argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void SDKTrack(ref double TrackX, ref double TrackY, ref double TrackDataX, ref double TrackDataY);
        
        /// <summary>
        /// ToolHit reports one ref short, ToolNum.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void ToolHit(ref short ToolNum);
        
        /// <summary>
        /// PropertiesSet takes no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        void PropertiesSet();
        
        /// <summary>
        /// HotTrack combines SDKTrack's four ref doubles with HotHit's ref HitSet and HitPoint, in
        /// that order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        void HotTrack(ref double TrackX, ref double TrackY, ref double TrackDataX, ref double TrackDataY, ref short HitSet, ref short HitPoint);
        
        /// <summary>
        /// Click and the events after it use negative DispIds -600 to -607, the standard
        /// stock-event ids.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-600)]
        void Click();
        
        /// <summary>
        /// DblClick, like Click, takes no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-601)]
        void DblClick();
        
        /// <summary>
        /// KeyCode is passed by ref, so a handler may overwrite it. Shift is passed by value, so
        /// changing it affects only the handler's copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-602)]
        void KeyDown(ref short KeyCode, short Shift);
        
        /// <summary>
        /// KeyPress passes KeyAscii by ref as a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-603)]
        void KeyPress(ref short KeyAscii);
        
        /// <summary>
        /// KeyUp follows KeyDown's layout: ref KeyCode, by-value Shift.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-604)]
        void KeyUp(ref short KeyCode, short Shift);
        
        /// <summary>
        /// X and Y are ints tagged with the stdole OLE_XPOS_PIXELS and OLE_YPOS_PIXELS aliases, so
        /// they are pixel positions. Button and Shift are shorts passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-605)]
        void MouseDown(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
        
        /// <summary>
        /// MouseMove uses the same four by-value arguments as MouseDown.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-606)]
        void MouseMove(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
        
        /// <summary>
        /// MouseUp completes the mouse trio with the same argument layout. None of the three passes
        /// anything by ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-607)]
        void MouseUp(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
    }
}
