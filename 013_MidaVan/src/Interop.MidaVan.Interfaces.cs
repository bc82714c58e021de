/*
 * Declares managed bindings for a native grid control's COM interfaces. Each member is only a
 * declaration: the runtime routes every call to the native object, so argument checks and errors
 * come from the control. Six interfaces are collections that support foreach through DispId -4.
 * Four of them also have a default indexer and a Count, and the Add methods on groups, ranges and
 * style conditions return the new item. Rows are addressed by key through some members and by
 * position through others, and these are separate members. IsgGroups, IsgStyle and
 * IsgStyleConditions move their definitions in and out as single strings.
 */
namespace MidaVan {
    using System;
    
    
    /// <summary>
    /// This interface is declared IUnknown-only (interface type 1), so calls bind through the
    /// native vtable by slot order, not by name. Keep the five methods in exactly this order.
    /// Reordering, inserting or removing one shifts every later slot and calls the wrong native
    /// function without any error.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("F9C6A98C-39BA-4E46-B3FA-4C4B42B18D28")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(1)))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(128)))]
    public interface IsgGridDataSource {
        
        /// <summary>
        /// RowData is marshalled as a VARIANT, so any managed value passed in is converted to a
        /// VARIANT before the call. The bool result is the native method's return value, not an
        /// HRESULT; a failing HRESULT is still raised as an exception by interop.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AddRow(
                [System.Runtime.InteropServices.InAttribute()] int RowIndex, 
                [System.Runtime.InteropServices.InAttribute()] int ColCount, 
                [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RowData);
        
        /// <summary>
        /// DeleteRow is the second of the five slots, between AddRow and GetRowCount. As with
        /// AddRow, the bool is the native return value. RowIndex is passed as a plain int with no
        /// managed range check, so an invalid index is reported, if at all, by the native side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeleteRow([System.Runtime.InteropServices.InAttribute()] int RowIndex);
        
        /// <summary>
        /// InternalCall on a ComImport interface hands dispatch to the runtime's COM call path.
        /// There is no managed body to step into.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetRowCount();
        
        /// <summary>
        /// RowData is passed as an in/out VARIANT by reference. The caller supplies a value and
        /// receives the value written back by the native side, so the variable must be assignable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetRowData(
                        [System.Runtime.InteropServices.InAttribute()] int RowIndex, 
                        [System.Runtime.InteropServices.InAttribute()] int ColCount, 
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object RowData);
        
        /// <summary>
        /// SetRowData is the in-only counterpart of GetRowData. RowData is converted to a VARIANT
        /// and passed by value, so nothing the native side writes reaches the caller. It returns
        /// void, unlike AddRow and DeleteRow, so a failure shows only as the exception raised from
        /// a failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetRowData(
                        [System.Runtime.InteropServices.InAttribute()] int RowIndex, 
                        [System.Runtime.InteropServices.InAttribute()] int ColCount, 
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RowData);
    }
    
    /// <summary>
    /// Flags 4288 combine dual, non-extensible and dispatchable. Vtable order and the DispIds below
    /// must both match the registered type library. Changing a DispId breaks late-bound callers
    /// even when early-bound calls still work.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("35B30F02-3496-11D3-B734-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgGroupHeading {
        
        /// <summary>
        /// Levels defaults to -1 when the caller omits it. C# 2.0 callers must pass it explicitly,
        /// because optional parameters are only honored by languages that read the Optional
        /// attribute.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Expand([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((short)(-1)))] short Levels);
        
        /// <summary>
        /// Collapse takes no Levels argument, unlike Expand. Its DispId 21 follows Expand's 20, and
        /// the declaration order here fixes its vtable slot for early-bound calls.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Collapse();
    }
    
    /// <summary>
    /// This collection of group headings has only enumeration and removal, with no indexer, Count
    /// or Add. RemoveGroup takes a row key rather than a position, the same kind of argument
    /// IsgRows.Remove takes.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("35B30F03-3496-11D3-B734-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgGroupHeadings : System.Collections.IEnumerable {
        
        /// <summary>
        /// DispId -4 is the standard new-enum member, so callers can use foreach on this
        /// collection. Flags 65 mark it restricted and hidden, as the enumeration protocol
        /// requires.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cust" +
            "omMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" +
            "")]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// RowKey is a 32-bit int. Its width must match the native parameter, or the arguments that
        /// follow it on the stack are misread.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RemoveGroup([System.Runtime.InteropServices.InAttribute()] int RowKey);
    }
    
    /// <summary>
    /// Enumeration uses the same DISPID_NEWENUM arrangement as the other collections, so foreach
    /// yields the items as late-bound objects.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5483FE43-2A22-11D3-B729-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgGroups : System.Collections.IEnumerable {
        
        /// <summary>
        /// The custom marshaler wraps the native enumerator the control returns as a managed
        /// IEnumerator. MarshalType names the CustomMarshalers assembly by its full strong name, so
        /// that assembly must resolve at run time, or GetEnumerator fails when a foreach starts.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cust" +
            "omMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" +
            "")]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Column is passed as a VARIANT, so any value that converts to a VARIANT is accepted at
        /// compile time. Whether a given type is valid is decided by the native control. The four
        /// trailing parameters default to ascending order, the default sort type, no footer and a
        /// refresh.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MidaVan.SGGroup Add(
                                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Column, 
                                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MidaVan.sgSortOrder.sgSortAscending)] MidaVan.sgSortOrder SortOrder, 
                                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MidaVan.sgSortType.sgSortTypeDefault)] MidaVan.sgSortType SortType, 
                                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(false)] bool ShowFooter, 
                                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(true)] bool DoRefresh);
        
        /// <summary>
        /// Index here is a 16-bit short, unlike the int indexes on the other collections. Passing
        /// an int needs an explicit cast.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Remove([System.Runtime.InteropServices.InAttribute()] short Index);
        
        /// <summary>
        /// RemoveAll clears the groups in one call and takes no arguments. IsgRows.RemoveAll, by
        /// contrast, has an optional RemoveHeading flag.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RemoveAll();
        
        /// <summary>
        /// The definition crosses as a BSTR. A string from GetDefinition can be stored and passed
        /// back here as it is.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetDefinition([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string XMLDefinition);
        
        /// <summary>
        /// GetDefinition is the counterpart of SetDefinition, with DispId 14 directly after it. The
        /// content and format of the string are decided by the control, and this binding only
        /// carries the BSTR across.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDefinition();

        /// <summary>
        /// DispId 0 makes this indexer the default member, so late-bound callers reach it as
        /// groups(index). Index is an object and marshals as a VARIANT, so a number or a string
        /// both compile. Which kinds the control accepts is decided natively.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0)]
        SGGroup this[[System.Runtime.InteropServices.In()] object Index] { [System.Runtime.InteropServices.DispId(0)] get; }

        /// <summary>
        /// Count is read-only, so only one getter slot follows the indexer's getter in the vtable.
        /// Its DispId 15 continues the sequence after GetDefinition's 14.
        /// </summary>
        [System.Runtime.InteropServices.DispId(15)]
        int Count { [System.Runtime.InteropServices.DispId(15)] get; }
    }
    
    /// <summary>
    /// Only printing is exposed here. The second slot is hidden but must stay declared so that
    /// vtable order is preserved.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("8992C37B-F644-4810-97C5-49EAB7DCCD4B")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgPrintSettings {
        
        /// <summary>
        /// PrintGrid takes no arguments and returns nothing, so any failure reaches managed code
        /// only as the exception raised from the HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(50)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PrintGrid();
        
        /// <summary>
        /// Flag 64 marks this member hidden. It keeps its place only to keep the following slots
        /// aligned.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReservedM1();

        /// <summary>
        /// Each read-write property below takes two vtable slots, getter then setter, both under
        /// one DispId. Adding or reordering a property shifts every later slot, just as it does for
        /// methods.
        /// </summary>
        [System.Runtime.InteropServices.DispId(52)]
        bool RepeatFrozenRows { [System.Runtime.InteropServices.DispId(52)] get; [System.Runtime.InteropServices.DispId(52)] set; }

        /// <summary>
        /// In COM interop a bool crosses as VARIANT_BOOL by default, so true and false arrive
        /// natively as -1 and 0.
        /// </summary>
        [System.Runtime.InteropServices.DispId(53)]
        bool TranslateColors { [System.Runtime.InteropServices.DispId(53)] get; [System.Runtime.InteropServices.DispId(53)] set; }

        /// <summary>
        /// A float is a 4-byte single on both sides. The unit is set by the control, so a value
        /// read back is best kept as a float rather than assumed to be a whole number.
        /// </summary>
        [System.Runtime.InteropServices.DispId(54)]
        float MarginTop { [System.Runtime.InteropServices.DispId(54)] get; [System.Runtime.InteropServices.DispId(54)] set; }

        /// <summary>
        /// No managed code relates MarginBottom to MarginTop. Any limit on how the margins combine
        /// is enforced natively.
        /// </summary>
        [System.Runtime.InteropServices.DispId(55)]
        float MarginBottom { [System.Runtime.InteropServices.DispId(55)] get; [System.Runtime.InteropServices.DispId(55)] set; }

        /// <summary>
        /// MarginLeft is declared separately from MarginRight with its own DispId 56, and nothing
        /// in the binding links the two values.
        /// </summary>
        [System.Runtime.InteropServices.DispId(56)]
        float MarginLeft { [System.Runtime.InteropServices.DispId(56)] get; [System.Runtime.InteropServices.DispId(56)] set; }

        /// <summary>
        /// The four margins are declared in top, bottom, left, right order. That is not the Left,
        /// Top, Right, Bottom argument order used by IsgRanges.Add.
        /// </summary>
        [System.Runtime.InteropServices.DispId(57)]
        float MarginRight { [System.Runtime.InteropServices.DispId(57)] get; [System.Runtime.InteropServices.DispId(57)] set; }

        /// <summary>
        /// For COM interface members a string crosses as a BSTR by default, so assigning null
        /// passes a null BSTR instead of failing in managed code.
        /// </summary>
        [System.Runtime.InteropServices.DispId(58)]
        string HeaderText { [System.Runtime.InteropServices.DispId(58)] get; [System.Runtime.InteropServices.DispId(58)] set; }

        /// <summary>
        /// FooterText is marshalled like HeaderText, as a BSTR in both directions, under DispId 59.
        /// </summary>
        [System.Runtime.InteropServices.DispId(59)]
        string FooterText { [System.Runtime.InteropServices.DispId(59)] get; [System.Runtime.InteropServices.DispId(59)] set; }

        /// <summary>
        /// HeaderHeight is a float like the margins, with the unit left to the control. DispIds 60
        /// and 61 place the two heights last in the vtable.
        /// </summary>
        [System.Runtime.InteropServices.DispId(60)]
        float HeaderHeight { [System.Runtime.InteropServices.DispId(60)] get; [System.Runtime.InteropServices.DispId(60)] set; }

        /// <summary>
        /// FooterHeight is the last member, so its getter and setter occupy the final two vtable
        /// slots of this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(61)]
        float FooterHeight { [System.Runtime.InteropServices.DispId(61)] get; [System.Runtime.InteropServices.DispId(61)] set; }
    }
    
    /// <summary>
    /// A block of cells with read-only bounds and operations that act on it: redraw, styling, and
    /// text import and export. The bounds cannot be changed through this interface, so a range with
    /// other bounds comes from IsgRanges.Add.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("D96465D0-DB03-11D2-8F2C-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgRange {
        
        /// <summary>
        /// Redraw takes no arguments and returns nothing. An error arrives only as a COM exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Redraw();
        
        /// <summary>
        /// Style is a VARIANT, so a style object or a plain value such as a string both compile.
        /// Which forms are accepted is decided by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ApplyStyle([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Style);
        
        /// <summary>
        /// CellSeparator defaults to a comma. RowSeparator defaults to an empty string, and its
        /// meaning is decided by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetData(
                     [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Data, 
                     [System.Runtime.InteropServices.InAttribute()] MidaVan.sgDataFormat Format, 
                     [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute(",")] string CellSeparator, 
                     [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute("")] string RowSeparator);
        
        /// <summary>
        /// Flags defaults to sgExportDefault and the separators default as in SetData. Pass the
        /// same separators to SetData to read the text back in.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetData(
                       [System.Runtime.InteropServices.InAttribute()] MidaVan.sgDataFormat Format, 
                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MidaVan.sgExportFlag.sgExportDefault)] MidaVan.sgExportFlag Flags, 
                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute(",")] string CellSeparator, 
                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute("")] string RowSeparator);

        /// <summary>
        /// The four bounds are getter-only, one vtable slot each, in the order left, right, top,
        /// bottom. IsgRanges.Add takes its arguments as Left, Top, Right, Bottom, so the two orders
        /// differ.
        /// </summary>
        [System.Runtime.InteropServices.DispId(24)]
        int LeftCol { [System.Runtime.InteropServices.DispId(24)] get; }

        /// <summary>
        /// No managed code ties RightCol to LeftCol. Whether the bound is inclusive, and whether it
        /// may be smaller than LeftCol, is decided by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispId(25)]
        int RightCol { [System.Runtime.InteropServices.DispId(25)] get; }

        /// <summary>
        /// TopRow is a row bound typed as an int. The declaration does not fix whether it is a
        /// position or a key.
        /// </summary>
        [System.Runtime.InteropServices.DispId(26)]
        int TopRow { [System.Runtime.InteropServices.DispId(26)] get; }

        /// <summary>
        /// BottomRow is the last of the four bounds. With TopRow it gives the row extent: TopRow 3
        /// and BottomRow 7 span five rows if both ends are included.
        /// </summary>
        [System.Runtime.InteropServices.DispId(27)]
        int BottomRow { [System.Runtime.InteropServices.DispId(27)] get; }

        /// <summary>
        /// InPrintableFormat is the only writable member of the range. It is declared last, so its
        /// getter and setter take the final two slots.
        /// </summary>
        [System.Runtime.InteropServices.DispId(28)]
        bool InPrintableFormat { [System.Runtime.InteropServices.DispId(28)] get; [System.Runtime.InteropServices.DispId(28)] set; }
    }
    
    /// <summary>
    /// Add builds a range from a sgRangeType and four int bounds and returns it as SGRange. Ranges
    /// are removed one at a time by a VARIANT index, or all at once.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("D96465D2-DB03-11D2-8F2C-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgRanges : System.Collections.IEnumerable {
        
        /// <summary>
        /// Enumeration uses the same custom-marshaled arrangement as the other collections. Each
        /// item arrives as an object and must be cast before its members can be called early-bound.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cust" +
            "omMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" +
            "")]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Left, Top, Right and Bottom are passed straight through as 32-bit ints with no managed
        /// range check. Out-of-range values surface as a COM exception, if at all.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MidaVan.SGRange Add(
                                       [System.Runtime.InteropServices.InAttribute()] MidaVan.sgRangeType Type, 
                                       [System.Runtime.InteropServices.InAttribute()] int Left, 
                                       [System.Runtime.InteropServices.InAttribute()] int Top, 
                                       [System.Runtime.InteropServices.InAttribute()] int Right, 
                                       [System.Runtime.InteropServices.InAttribute()] int Bottom);
        
        /// <summary>
        /// Index is a VARIANT, so a number or a string can be passed. Which kinds the control
        /// accepts is decided natively.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Remove([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index);
        
        /// <summary>
        /// RemoveAll removes the ranges without any selector, unlike Remove, which takes a VARIANT
        /// index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RemoveAll();

        /// <summary>
        /// This is the default member at DispId 0. Index is an object, marshalled as a VARIANT just
        /// like Remove's argument, so both accept the same kinds of value at the binding level.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0)]
        SGRange this[[System.Runtime.InteropServices.In()] object Index] { [System.Runtime.InteropServices.DispId(0)] get; }

        /// <summary>
        /// Count is a read-only int at DispId 13. It is declared last, so its single getter slot
        /// ends the vtable.
        /// </summary>
        [System.Runtime.InteropServices.DispId(13)]
        int Count { [System.Runtime.InteropServices.DispId(13)] get; }
    }
    
    /// <summary>
    /// A single row, with text import and export in a chosen format and display actions. Its
    /// properties cover identity (Key and Position), type, height, tag, visibility and cells.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("ACAE77F0-E214-11D2-8F41-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgRow {
        
        /// <summary>
        /// RowData is parsed with CellSeparator, which defaults to a comma. A different separator
        /// must be passed explicitly to both SetData and GetData.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetData(
                     [System.Runtime.InteropServices.InAttribute()] MidaVan.sgDataFormat Format, 
                     [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RowData, 
                     [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute(",")] string CellSeparator);
        
        /// <summary>
        /// Flags defaults to sgExportDefault when omitted. Unlike IsgRange.GetData, there is no
        /// RowSeparator parameter here, only CellSeparator.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(41)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetData(
                       [System.Runtime.InteropServices.InAttribute()] MidaVan.sgDataFormat Format, 
                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MidaVan.sgExportFlag.sgExportDefault)] MidaVan.sgExportFlag Flags, 
                       [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute(",")] string CellSeparator);
        
        /// <summary>
        /// Redraw has the same shape as IsgRange.Redraw: no arguments and no result. It lives at
        /// this row's DispId 42.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(42)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Redraw();
        
        /// <summary>
        /// Levels defaults to -1, as on the group heading's Expand.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Expand([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(((short)(-1)))] short Levels);
        
        /// <summary>
        /// Collapse takes no Levels argument, matching IsgGroupHeading.Collapse. Expand and
        /// Collapse sit at DispIds 43 and 44.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Collapse();
        
        /// <summary>
        /// AutoSize takes no arguments and returns nothing. Compare Height, which lets a caller set
        /// the value directly.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AutoSize();

        /// <summary>
        /// Type is read-only: the row's sgRowType is set by the control and cannot be changed
        /// through this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(46)]
        sgRowType Type { [System.Runtime.InteropServices.DispId(46)] get; }

        /// <summary>
        /// Height is a read-write float, with the unit left to the control, as for the print
        /// margins.
        /// </summary>
        [System.Runtime.InteropServices.DispId(47)]
        float Height { [System.Runtime.InteropServices.DispId(47)] get; [System.Runtime.InteropServices.DispId(47)] set; }

        /// <summary>
        /// Tag is an object and marshals as a VARIANT in both directions. A managed value that
        /// cannot be converted to a VARIANT therefore fails when it is assigned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(48)]
        object Tag { [System.Runtime.InteropServices.DispId(48)] get; [System.Runtime.InteropServices.DispId(48)] set; }

        /// <summary>
        /// Cells is read-only, and the row's SGCells is reached only through this getter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(49)]
        SGCells Cells { [System.Runtime.InteropServices.DispId(49)] get; }

        /// <summary>
        /// Visible is a read-write bool and crosses as VARIANT_BOOL, like the other bool
        /// properties.
        /// </summary>
        [System.Runtime.InteropServices.DispId(50)]
        bool Visible { [System.Runtime.InteropServices.DispId(50)] get; [System.Runtime.InteropServices.DispId(50)] set; }

        /// <summary>
        /// Key is a read-only int, separate from Position. It pairs by name with the RowKey
        /// parameters of IsgRows.Remove and IsgGroupHeadings.RemoveGroup.
        /// </summary>
        [System.Runtime.InteropServices.DispId(51)]
        int Key { [System.Runtime.InteropServices.DispId(51)] get; }

        /// <summary>
        /// Position is a read-only int. It pairs by name with the position arguments of IsgRows.At,
        /// InsertAt and RemoveAt and with the IsgSelection checks.
        /// </summary>
        [System.Runtime.InteropServices.DispId(52)]
        int Position { [System.Runtime.InteropServices.DispId(52)] get; }
    }
    
    /// <summary>
    /// Compared with IsgRows, this interface has only GetEnumerator. Adding, finding, removing or
    /// counting rows has to go through a different interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("49D306E2-3625-11D3-B736-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgRowCollection : System.Collections.IEnumerable {
        
        /// <summary>
        /// This interface exposes enumeration only. There is no indexer or count here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cust" +
            "omMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" +
            "")]
        System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// The main row collection. It offers positional access, adding and inserting rows from text,
    /// removal by key or by position, search by column value or by tag, and a default indexer with
    /// Count.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("ACAE77F1-E214-11D2-8F41-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgRows : System.Collections.IEnumerable {
        
        /// <summary>
        /// Enumeration follows the same arrangement as the other collections, and in foreach the
        /// items are typed only as object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cust" +
            "omMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" +
            "")]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Position is positional, while Remove takes a RowKey. Do not mix the two: a key and a
        /// position for the same row can differ.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MidaVan.SGRow At([System.Runtime.InteropServices.InAttribute()] int Position);
        
        /// <summary>
        /// Format chooses how RowData is read, and CellSeparator, a comma when omitted, splits it
        /// into cells. Add returns void, so the new row has to be looked up afterward, for example
        /// through At or Find.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Add(
                 [System.Runtime.InteropServices.InAttribute()] MidaVan.sgDataFormat Format, 
                 [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RowData, 
                 [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute(",")] string CellSeparator);
        
        /// <summary>
        /// RowPos is the position the new row is inserted at. CellSeparator defaults to a comma.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InsertAt(
                      [System.Runtime.InteropServices.InAttribute()] int RowPos, 
                      [System.Runtime.InteropServices.InAttribute()] MidaVan.sgDataFormat Format, 
                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RowData, 
                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.DefaultParameterValueAttribute(",")] string CellSeparator);
        
        /// <summary>
        /// Remove takes a row key. For a row known only by its position, read the row's Key first
        /// or call RemoveAt.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Remove([System.Runtime.InteropServices.InAttribute()] int RowKey);
        
        /// <summary>
        /// Val1 and Val2 are VARIANTs. Val2 is optional and is used by operators that take a second
        /// operand. StartRowPos defaults to 0, Direction to 1 and SearchFlags to sgSearchDefault.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MidaVan.SGRow Find(
                                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ColKey, 
                                      [System.Runtime.InteropServices.InAttribute()] MidaVan.sgOperator Op, 
                                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val1, 
                                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val2, 
                                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(0)] int StartRowPos, 
                                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(1)] int Direction, 
                                      [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(MidaVan.sgSearchFlag.sgSearchDefault)] MidaVan.sgSearchFlag SearchFlags);
        
        /// <summary>
        /// This has the same shape as Find, but without ColKey or SearchFlags. StartRowPos defaults
        /// to 0 and Direction to 1.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MidaVan.SGRow FindTag(
                                         [System.Runtime.InteropServices.InAttribute()] MidaVan.sgOperator Op, 
                                         [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val1, 
                                         [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val2, 
                                         [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(0)] int StartRowPos, 
                                         [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(1)] int Direction);
        
        /// <summary>
        /// Position-based counterpart of Remove, which takes a key.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RemoveAt([System.Runtime.InteropServices.InAttribute()] int Position);
        
        /// <summary>
        /// RemoveHeading defaults to true when the caller omits it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RemoveAll([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.DefaultParameterValueAttribute(true)] bool RemoveHeading);

        /// <summary>
        /// This is the default member at DispId 0 and takes a VARIANT index, unlike At, which takes
        /// an int position. Which kinds of index the control accepts is decided natively.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0)]
        SGRow this[[System.Runtime.InteropServices.In()] object Index] { [System.Runtime.InteropServices.DispId(0)] get; }

        /// <summary>
        /// Count is a read-only int at DispId 28 and the last member. Together with At it supports
        /// a positional loop, with the first valid position set by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispId(28)]
        int Count { [System.Runtime.InteropServices.DispId(28)] get; }
    }
    
    /// <summary>
    /// The current selection: it can be cleared or set to everything, tested by row, column or
    /// single cell, and read back as ranges.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("D96465D4-DB03-11D2-8F2C-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgSelection {
        
        /// <summary>
        /// Clear takes no arguments and returns nothing, the same shape as SelectAll.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// SelectAll takes no arguments. What counts as everything is defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SelectAll();
        
        /// <summary>
        /// IsEmpty is a method rather than a property, so late-bound callers invoke DispId 22 as a
        /// call. Its bool result crosses as VARIANT_BOOL.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool IsEmpty();
        
        /// <summary>
        /// Row and column arguments are positions, not keys.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool IsRowSelected([System.Runtime.InteropServices.InAttribute()] int RowPosition);
        
        /// <summary>
        /// IsColSelected tests one whole column. For a single cell within it, use IsCellSelected.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool IsColSelected([System.Runtime.InteropServices.InAttribute()] int ColPosition);
        
        /// <summary>
        /// The row comes first, then the column: IsCellSelected(3, 5) asks about row position 3 and
        /// column position 5. Swapping the two still compiles, since both are ints, but it tests a
        /// different cell.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool IsCellSelected(
                            [System.Runtime.InteropServices.InAttribute()] int RowPosition, 
                            [System.Runtime.InteropServices.InAttribute()] int ColPosition);

        /// <summary>
        /// Ranges is read-only. The selection's areas come back as SGRanges rather than as lists of
        /// rows or columns.
        /// </summary>
        [System.Runtime.InteropServices.DispId(26)]
        SGRanges Ranges { [System.Runtime.InteropServices.DispId(26)] get; }
    }
    
    /// <summary>
    /// A style with colors, font, alignment, pointer, format string, value and word wrap, plus
    /// reset, copy, and import and export of its definition as a string. Name is read-only, so a
    /// style cannot be renamed through this interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("EA2CE601-9388-11D2-8EC1-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgStyle {
        
        /// <summary>
        /// This is the property-put accessor for Font, exposed as a method because the interop
        /// declaration names it let_Font. The font crosses as an OLE IFontDisp, so a
        /// System.Drawing.Font must first be converted to that interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void let_Font([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.IFontDisp")] stdole.IFontDisp Res);
        
        /// <summary>
        /// What Reset restores is decided by the control. The DispId jumps from let_Font's 4 to 16
        /// here, while the vtable slot still follows declaration order, not DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Reset();
        
        /// <summary>
        /// Rhs is a VARIANT, so the compiler accepts any object. Only values the control recognizes
        /// as a style can be copied.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CopyFrom([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Rhs);
        
        /// <summary>
        /// SetDefinition loads the style from a definition string at DispId 40. IsgGroups and
        /// IsgStyleConditions have the same pair, each with its own DispIds.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetDefinition([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string XMLDefinition);
        
        /// <summary>
        /// GetDefinition returns the style as a definition string. SetDefinition, at DispId 40,
        /// takes a string of the same kind.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(41)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDefinition();

        /// <summary>
        /// BackColor is a uint, so assigning a C# int needs an explicit cast, and large values stay
        /// positive. For example, 0x80000000 reads back as 2147483648 rather than -2147483648.
        /// </summary>
        [System.Runtime.InteropServices.DispId(42)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint BackColor { [System.Runtime.InteropServices.DispId(42)] get; [System.Runtime.InteropServices.DispId(42)] set; }

        /// <summary>
        /// BackColor2 is a second background color with the same uint type and the same cast rule.
        /// How it combines with BackColor is decided by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispId(43)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint BackColor2 { [System.Runtime.InteropServices.DispId(43)] get; [System.Runtime.InteropServices.DispId(43)] set; }

        /// <summary>
        /// ForeColor has the same uint color type as the two background properties, under DispId
        /// 44.
        /// </summary>
        [System.Runtime.InteropServices.DispId(44)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        uint ForeColor { [System.Runtime.InteropServices.DispId(44)] get; [System.Runtime.InteropServices.DispId(44)] set; }

        /// <summary>
        /// The Font getter and setter at DispId 45 occupy vtable slots separate from let_Font at
        /// DispId 4, so the two paths reach different native entries.
        /// </summary>
        [System.Runtime.InteropServices.DispId(45)]
        stdole.IFontDisp Font { [System.Runtime.InteropServices.DispId(45)] get; [System.Runtime.InteropServices.DispId(45)] set; }

        /// <summary>
        /// TextAlignment is an sgAlignment enum passed as its underlying integer. An undefined
        /// value created by a cast still compiles and is judged only by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispId(46)]
        sgAlignment TextAlignment { [System.Runtime.InteropServices.DispId(46)] get; [System.Runtime.InteropServices.DispId(46)] set; }

        /// <summary>
        /// MousePointer is enum-typed like TextAlignment, and the binding applies no range check to
        /// its value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(47)]
        sgMousePointer MousePointer { [System.Runtime.InteropServices.DispId(47)] get; [System.Runtime.InteropServices.DispId(47)] set; }

        /// <summary>
        /// Format is a string, distinct from the sgDataFormat enum arguments used by the row and
        /// range data calls.
        /// </summary>
        [System.Runtime.InteropServices.DispId(48)]
        string Format { [System.Runtime.InteropServices.DispId(48)] get; [System.Runtime.InteropServices.DispId(48)] set; }

        /// <summary>
        /// Value is an object and crosses as a VARIANT. Reading it back gives a boxed managed value
        /// whose type comes from that VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispId(49)]
        object Value { [System.Runtime.InteropServices.DispId(49)] get; [System.Runtime.InteropServices.DispId(49)] set; }

        /// <summary>
        /// WordWrap is a read-write bool at DispId 50 and crosses as VARIANT_BOOL like the other
        /// bools.
        /// </summary>
        [System.Runtime.InteropServices.DispId(50)]
        bool WordWrap { [System.Runtime.InteropServices.DispId(50)] get; [System.Runtime.InteropServices.DispId(50)] set; }

        /// <summary>
        /// Name is read-only and the last member. IsgStyleConditions.Add takes a StyleName string,
        /// which pairs by name with this property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(51)]
        string Name { [System.Runtime.InteropServices.DispId(51)] get; }
    }
    
    /// <summary>
    /// A collection of conditions, each built from a style name, a value source, an operator, one
    /// or two operands and an optional column key. The whole set can also be saved and loaded as
    /// one definition string.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("28D20E73-4F3A-11D3-B75C-008048E27A77")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IsgStyleConditions : System.Collections.IEnumerable {
        
        /// <summary>
        /// Items arrive as objects through the same custom marshaler, so cast each one before
        /// early-bound use.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-4)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(65)))]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, Cust" +
            "omMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" +
            "")]
        System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// Val2 and ColKey are optional VARIANTs. Omitting them passes a missing-value VARIANT
        /// rather than null.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        MidaVan.SGStyleCondition Add(
                                                [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string StyleName, 
                                                [System.Runtime.InteropServices.InAttribute()] MidaVan.sgConditionValueSource ValueSource, 
                                                [System.Runtime.InteropServices.InAttribute()] MidaVan.sgOperator Op, 
                                                [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val1, 
                                                [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Val2, 
                                                [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object ColKey);
        
        /// <summary>
        /// Index is a 32-bit int here, unlike IsgGroups.Remove, which takes a short.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// RemoveAll takes no arguments, unlike Remove, which takes an int index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RemoveAll();
        
        /// <summary>
        /// SetDefinition takes the definition as a BSTR. GetDefinition, at DispId 21, gives back a
        /// string in the form the control writes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetDefinition([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string XMLDefinition);
        
        /// <summary>
        /// GetDefinition returns the conditions as one string, so a set built with Add can be kept
        /// and later passed to SetDefinition.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDefinition();

        /// <summary>
        /// This is the default member at DispId 0 and takes a VARIANT index, while Remove takes a
        /// plain int. An index that works here is not guaranteed to be accepted by Remove.
        /// </summary>
        [System.Runtime.InteropServices.DispId(0)]
        SGStyleCondition this[[System.Runtime.InteropServices.In()] object Index] { [System.Runtime.InteropServices.DispId(0)] get; }

        /// <summary>
        /// Count is a read-only int at DispId 22 and fills the last vtable slot of the interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(22)]
        int Count { [System.Runtime.InteropServices.DispId(22)] get; }
    }
}
