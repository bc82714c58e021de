/*
 * Declares managed signatures for the DIsgGridEvents event callbacks and for several COM dispatch
 * interfaces, so that .NET code can call into the component and receive its events. Each delegate
 * mirrors one event: parameters passed by value are input only, and ref parameters are how a
 * handler sends a value back to the source, such as a cancel flag, a result or replacement text.
 * The ComImport interfaces have no managed implementation. The runtime binds them to COM objects
 * by the IID in each Guid, routes late-bound calls by DispId, and uses declaration order as vtable
 * order for early-bound calls. The collection interfaces adapt the COM enumerator to IEnumerable,
 * so foreach works over them.
 */
namespace MidaVan
{
    using System;
    using System.Reflection;
    using System.Runtime.InteropServices;

    
    /// <summary>
    /// ComVisible(false) keeps these delegates out of any type library exported from this assembly.
    /// A parameterless handler like this one receives no data and has no way to pass anything back
    /// to the source.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_ChangeEventHandler();


    [ComVisible(false)]
    public delegate void DIsgGridEvents_ClickEventHandler();


    /// <summary>
    /// ColIndex is passed by value, so anything the handler assigns to it stays local and is not
    /// seen by the source.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_ColHeadClickEventHandler(
                int ColIndex);


    /// <summary>
    /// CancelHide is passed by reference. The value the handler leaves in it is what the caller
    /// reads after the handler returns, and if the handler does not touch it the incoming value
    /// goes back unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_ColHideEventHandler(
                int ColIndex, 
                ref bool CancelHide);


    /// <summary>
    /// Only CancelMove travels back to the caller. ColIndex and NewPosition are input only.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_ColMoveEventHandler(
                int ColIndex, 
                int NewPosition, 
                ref bool CancelMove);


    /// <summary>
    /// Same pattern as the hide event: CancelResize is the only value returned to the source.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_ColResizeEventHandler(
                int ColIndex, 
                ref bool CancelResize);


    /// <summary>
    /// Result is a 16-bit short, matching the event's signature, and is the handler's only output.
    /// Widening it to int would change the marshaled signature and break the binding to the source.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_CompareCellsEventHandler(
                int RowKey1, 
                int ColIndex1, 
                int RowKey2, 
                int ColIndex2, 
                ref short Result);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_DataSourceChangedEventHandler();


    [ComVisible(false)]
    public delegate void DIsgGridEvents_DblClickEventHandler();


    [ComVisible(false)]
    public delegate void DIsgGridEvents_DropDownOpenEventHandler();


    /// <summary>
    /// ShowMessage goes both ways. The handler sees the incoming value and may overwrite it before
    /// returning.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_ErrorEventHandler(
                int ErrorCode, 
                ref bool ShowMessage);


    /// <summary>
    /// UnmanagedType.Struct marshals CellValue as a VARIANT, so the handler receives it as a plain
    /// object. CellStyle arrives as an interface reference: the handler cannot replace it, but it
    /// can call members on it.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchCellStyleEventHandler(
                int RowKey, 
                int ColIndex, 
                [MarshalAs(UnmanagedType.Struct)] object CellValue, 
                [MarshalAs(UnmanagedType.Interface)] SGStyle CellStyle);


    /// <summary>
    /// ComAliasName only records the type library alias of Width and Height and does not change how
    /// they are marshaled; they are floats passed by reference. CellTipText goes both ways as a
    /// BSTR and Picture as a VARIANT. TipStyle is an input-only interface reference.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchCellTipEventHandler(
                int RowKey, 
                int ColIndex, 
                sgCellKind CellKind, 
                [ComAliasName("stdole.OLE_XSIZE_CONTAINER")] ref float Width, 
                [ComAliasName("stdole.OLE_YSIZE_CONTAINER")] ref float Height, 
                [MarshalAs(UnmanagedType.BStr)] ref string CellTipText, 
                [MarshalAs(UnmanagedType.Struct)] ref object Picture, 
                [MarshalAs(UnmanagedType.Interface)] SGStyle TipStyle);


    /// <summary>
    /// RowBookmark is an input-only VARIANT. Value is a ref VARIANT, so whatever object the handler
    /// assigns is marshaled back to the source.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchColumnDataEventHandler(
                int RowKey, 
                int ColIndex, 
                [MarshalAs(UnmanagedType.Struct)] object RowBookmark, 
                [MarshalAs(UnmanagedType.Struct)] ref object Value);


    /// <summary>
    /// GroupIndex is a 16-bit short in all the FetchGroup* events. Any handler signature has to
    /// keep that width to match.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchGroupFooterStyleEventHandler(
                short GroupIndex, 
                int RowKey, 
                [MarshalAs(UnmanagedType.Interface)] SGStyle FooterStyle);


    /// <summary>
    /// Text is a ref BSTR. A null or replaced string assigned by the handler is what the source
    /// receives.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchGroupFooterTextEventHandler(
                short GroupIndex, 
                int RowKey, 
                [MarshalAs(UnmanagedType.BStr)] ref string Text);


    /// <summary>
    /// Three outputs come back from this one call: Text as a BSTR and the two picture arguments as
    /// VARIANTs.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchGroupHeaderDataEventHandler(
                short GroupIndex, 
                int RowKey, 
                [MarshalAs(UnmanagedType.BStr)] ref string Text, 
                [MarshalAs(UnmanagedType.Struct)] ref object PictureExpanded, 
                [MarshalAs(UnmanagedType.Struct)] ref object PictureCollapsed);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchGroupHeaderStyleEventHandler(
                short GroupIndex, 
                int RowKey, 
                [MarshalAs(UnmanagedType.Interface)] SGStyle HeaderStyle);


    /// <summary>
    /// RowColIndex is a VARIANT, so its runtime type is whatever the source sends. It should be
    /// type-checked before it is cast.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FetchScrollTipEventHandler(
                sgScrollTip bar, 
                [MarshalAs(UnmanagedType.Struct)] object RowColIndex, 
                [ComAliasName("stdole.OLE_XSIZE_CONTAINER")] ref float Width, 
                [ComAliasName("stdole.OLE_YSIZE_CONTAINER")] ref float Height, 
                [MarshalAs(UnmanagedType.BStr)] ref string ScrollTipText, 
                [MarshalAs(UnmanagedType.Struct)] ref object Picture, 
                [MarshalAs(UnmanagedType.Interface)] SGStyle TipStyle);


    /// <summary>
    /// Value comes in as a VARIANT and the handler may replace it. The object left in it is
    /// marshaled back by reference.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_FormatTextEventHandler(
                int RowKey, 
                int ColIndex, 
                sgCellKind CellKind, 
                [MarshalAs(UnmanagedType.Struct)] ref object Value);


    /// <summary>
    /// GroupIndex is an int here, while the FetchGroup* delegates take a short. Each delegate must
    /// match its own event signature.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_GroupByBoxHeaderClickEventHandler(int GroupIndex);


    /// <summary>
    /// KeyCode and Shift are ref shorts, so the handler may overwrite either one before the source
    /// reads them back.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_KeyDownEditEventHandler(
                int RowKey, 
                int ColIndex, 
                ref short KeyCode, 
                ref short Shift);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_KeyDownEventHandler(
                ref short KeyCode, 
                ref short Shift);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_KeyPressEditEventHandler(
                int RowKey, 
                int ColIndex, 
                ref short KeyASCII);


    /// <summary>
    /// KeyASCII is a ref short, and the value the handler leaves in it is returned to the source.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_KeyPressEventHandler(ref short KeyASCII);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_KeyUpEditEventHandler(
                int RowKey, 
                int ColIndex, 
                ref short KeyCode, 
                ref short Shift);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_KeyUpEventHandler(
                ref short KeyCode, 
                ref short Shift);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseClickEditEventHandler();


    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseDblClickEditEventHandler();


    /// <summary>
    /// X and Y are int pixel positions; ComAliasName only records the original alias. Button and
    /// Shift are input-only shorts.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseDownEditEventHandler(
                short Button, 
                short Shift, 
                [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, 
                [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseDownEventHandler(
                short Button, 
                short Shift, 
                [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, 
                [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseMoveEventHandler(
                short Button, 
                short Shift, 
                [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, 
                [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseUpEditEventHandler(
                short Button, 
                short Shift, 
                [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, 
                [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_MouseUpEventHandler(
                short Button, 
                short Shift, 
                [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, 
                [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_OLECompleteDragEventHandler(
                ref int Effect);


    /// <summary>
    /// Unlike the mouse events, X and Y here are floats with no alias. Effect is the only ref value
    /// apart from Data, which is passed as an interface reference.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_OLEDragDropEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGDataObject Data, 
                ref int Effect, 
                short Button, 
                short Shift, 
                float X, 
                float Y);


    /// <summary>
    /// This delegate has two outputs, Effect and State. Both are read back by the caller after the
    /// handler returns.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_OLEDragOverEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGDataObject Data, 
                ref int Effect, 
                short Button, 
                short Shift, 
                float X, 
                float Y, 
                ref short State);


    /// <summary>
    /// The handler can overwrite both Effect and DefaultCursors.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_OLEGiveFeedbackEventHandler(
                ref int Effect, 
                ref bool DefaultCursors);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_OLESetDataEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGDataObject Data, 
                ref short DataFormat);


    /// <summary>
    /// AllowedEffects is passed by reference, so the handler's value goes back to the source
    /// together with the Data reference it was given.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_OLEStartDragEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGDataObject Data, 
                ref int AllowedEffects);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_OnInitEventHandler();


    [ComVisible(false)]
    public delegate void DIsgGridEvents_PageEndEventHandler(
                int PageNumber);


    /// <summary>
    /// CancelPrint is a ref bool, the same pattern as the other cancel flags; PageNumber is input
    /// only.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_PageStartEventHandler(
                int PageNumber, 
                ref bool CancelPrint);


    /// <summary>
    /// The explicit In attributes mark all three parameters as input only. Data1 and Data2 are
    /// VARIANTs whose type depends on the sender.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_PostMessageEventEventHandler(
                [In] int MessageID, 
                [In, MarshalAs(UnmanagedType.Struct)] object Data1, 
                [In, MarshalAs(UnmanagedType.Struct)] object Data2);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_PrintEndEventHandler();


    [ComVisible(false)]
    public delegate void DIsgGridEvents_PrintStartEventHandler(
                ref bool CancelPrint);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_RowColChangeEventHandler(
                int LastRowKey, 
                int LastColIndex);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_RowHeadClickEventHandler(
                int RowKey);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_RowHideEventHandler(
                int RowKey, 
                ref bool CancelHide);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_RowMoveEventHandler(
                int RowKey, 
                int NewPosition, 
                ref bool CancelMove);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_RowResizeEventHandler(
                int RowKey, 
                ref bool CancelResize);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_SelChangeEventHandler(
                ref bool CancelSelect);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_ValidateEditEventHandler(
                int RowKey, 
                int ColIndex, 
                [MarshalAs(UnmanagedType.Struct)] object OldValue, 
                ref bool Cancel);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_ValueItemErrorEventHandler(
                int ColIndex);


    /// <summary>
    /// RowBuffer is an interface reference the handler works through. Cancel is the only value
    /// marshaled back.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_VirtualAddRowEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGRowBuffer RowBuffer, 
                ref bool Cancel);


    /// <summary>
    /// RowIndex is an int and RowBookmark a VARIANT, both input only; Cancel is the one output.
    /// </summary>
    [ComVisible(false)]
    public delegate void DIsgGridEvents_VirtualDeleteRowEventHandler(
                int RowIndex, 
                [MarshalAs(UnmanagedType.Struct)] object RowBookmark, 
                ref bool Cancel);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_VirtualReadDataEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGRowBuffer RowBuffer);


    [ComVisible(false)]
    public delegate void DIsgGridEvents_VirtualWriteDataEventHandler(
                [MarshalAs(UnmanagedType.Interface)] SGRowBuffer RowBuffer, 
                ref bool Cancel);


    /// <summary>
    /// With ComImport the interface has no managed implementation. A COM object is cast to it
    /// through a QueryInterface for the IID in Guid, and reordering its members would shift the
    /// vtable slots used by early-bound calls.
    /// </summary>
    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("A7542960-A71E-11D2-8ED4-008048E27A77")]
    [ComImport()]
    public interface IsgArray
    {

        /// <summary>
        /// Val is marked In and Out and passed by ref as a VARIANT. In both Get and Set the value
        /// goes to the object and whatever the object writes comes back into the caller's variable.
        /// </summary>
        [DispId(10)]
        void Get(
                [In] int Row, 
                [In] int Col, 
                [In, Out, MarshalAs(UnmanagedType.Struct)] ref object Val);


        [DispId(11)]
        void Set(
                [In] int Row, 
                [In] int Col, 
                [In, Out, MarshalAs(UnmanagedType.Struct)] ref object Val);

        /// <summary>
        /// DispId 0 is the COM default-member ID. IndexerName makes the two-argument indexer
        /// compile to a property named Value with get_Value and set_Value accessors instead of
        /// Item.
        /// </summary>
        [DispId(0)]
        [System.Runtime.CompilerServices.IndexerName("Value")]
        object this[[In()] int Row, [In()] int Col] { [DispId(0)] get; [DispId(0)] set; }
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("5483FE48-2A22-11D3-B729-008048E27A77")]
    [ComImport()]
    public interface IsgCalculations : System.Collections.IEnumerable
    {

        /// <summary>
        /// DispId -4 is the COM ID for the enumerator member. The custom marshaler wraps the
        /// returned IEnumVARIANT as an IEnumerator, and new hides IEnumerable.GetEnumerator, so
        /// foreach over this interface calls this declaration with its marshaling.
        /// </summary>
        [TypeLibFuncAttribute(((short)(65)))]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();


        /// <summary>
        /// Type and CalcColumnKey are required. The four optional VARIANT arguments may be omitted
        /// by C# callers, in which case a missing-argument value is sent for each.
        /// </summary>
        [DispId(20)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGCalculation Add(
                [In] sgCalculationType Type, 
                [In, MarshalAs(UnmanagedType.BStr)] string CalcColumnKey, 
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object CondColumnKey, 
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object Op, 
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object Val1, 
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object Val2);


        /// <summary>
        /// Remove takes a 16-bit short, while the indexer takes a VARIANT. An int position has to
        /// be narrowed before it is passed here.
        /// </summary>
        [DispId(21)]
        void Remove([In] short Index);


        [DispId(22)]
        void RemoveAll();

        /// <summary>
        /// The default indexer is read-only and takes its Index as a VARIANT, so the object passed
        /// in is sent unconverted.
        /// </summary>
        [DispId(0)]
        SGCalculation this[[In()] object Index] { [DispId(0)] get; }

        /// <summary>
        /// DispIds are scoped to one interface: 23 is Count here but At in IsgColumns.
        /// </summary>
        [DispId(23)]
        int Count { [DispId(23)] get; }
    }


    /// <summary>
    /// DefaultMemberAttribute names Value as the default member for reflection-based lookup, such
    /// as late-bound default property access.
    /// </summary>
    [TypeLibTypeAttribute(((short)(4288)))]
    [DefaultMemberAttribute("Value")]
    [Guid("28D20E74-4F3A-11D3-B75C-008048E27A77")]
    [ComImport()]
    public interface IsgCell
    {

        [DispId(40)]
        void EnsureVisible();


        [DispId(41)]
        void Redraw();

        /// <summary>
        /// Text and Value are separate properties with their own DispIds. One is a string and the
        /// other an object marshaled as a VARIANT.
        /// </summary>
        [DispId(42)]
        string Text { [DispId(42)] get; [DispId(42)] set; }

        [DispId(43)]
        object Value { [DispId(43)] get; [DispId(43)] set; }

        [DispId(44)]
        object Tag { [DispId(44)] get; [DispId(44)] set; }

        /// <summary>
        /// Style is get-only: callers change a cell's style through the returned object and cannot
        /// assign a new one.
        /// </summary>
        [DispId(45)]
        SGStyle Style { [DispId(45)] get; }

        /// <summary>
        /// Top, Height and Width are read-only floats. They cannot be used to move or resize the
        /// cell.
        /// </summary>
        [DispId(46)]
        float Top { [DispId(46)] get; }

        [DispId(47)]
        float Height { [DispId(47)] get; }

        [DispId(48)]
        float Width { [DispId(48)] get; }
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("28D20E75-4F3A-11D3-B75C-008048E27A77")]
    [ComImport()]
    public interface IsgCells : System.Collections.IEnumerable
    {

        [TypeLibFuncAttribute(((short)(65)))]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// The indexer is the only member besides the enumerator. Cells are reached by an Index
        /// VARIANT or by iteration.
        /// </summary>
        [DispId(0)]
        SGCell this[[In()] object Index] { [DispId(0)] get; }
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("F0A68CB0-9109-11D2-8EBB-008048E27A77")]
    [ComImport()]
    public interface IsgColumn
    {

        [DispId(50)]
        void Redraw();


        /// <summary>
        /// SetDefinition and GetDefinition exchange the column's definition as one BSTR. The string
        /// format is whatever the component accepts.
        /// </summary>
        [DispId(51)]
        void SetDefinition([In, MarshalAs(UnmanagedType.BStr)] string XMLDefinition);


        [DispId(52)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDefinition();


        [DispId(53)]
        void AutoSize();

        [DispId(54)]
        float Width { [DispId(54)] get; [DispId(54)] set; }

        /// <summary>
        /// Style and StyleConditions are get-only. Both are changed through the returned objects.
        /// </summary>
        [DispId(55)]
        SGStyle Style { [DispId(55)] get; }

        [DispId(56)]
        sgDataType DataType { [DispId(56)] get; [DispId(56)] set; }

        [DispId(57)]
        string Caption { [DispId(57)] get; [DispId(57)] set; }

        [DispId(58)]
        bool Hidden { [DispId(58)] get; [DispId(58)] set; }

        [DispId(59)]
        sgSortOrder SortOrder { [DispId(59)] get; [DispId(59)] set; }

        [DispId(60)]
        sgSortType SortType { [DispId(60)] get; [DispId(60)] set; }

        [DispId(61)]
        string DBField { [DispId(61)] get; [DispId(61)] set; }

        [DispId(62)]
        bool Frozen { [DispId(62)] get; [DispId(62)] set; }

        [DispId(63)]
        sgCellMerge MergeCells { [DispId(63)] get; [DispId(63)] set; }

        [DispId(64)]
        string Key { [DispId(64)] get; [DispId(64)] set; }

        /// <summary>
        /// ColIndex, Right and Visible are read-only here; the writable state is exposed through
        /// Hidden, Width and the other settable properties.
        /// </summary>
        [DispId(65)]
        int ColIndex { [DispId(65)] get; }

        [DispId(66)]
        float Right { [DispId(66)] get; }

        [DispId(67)]
        SGStyleConditions StyleConditions { [DispId(67)] get; }

        [DispId(68)]
        bool Visible { [DispId(68)] get; }
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("F0A68CB1-9109-11D2-8EBB-008048E27A77")]
    [ComImport()]
    public interface IsgColumns : System.Collections.IEnumerable
    {

        [TypeLibFuncAttribute(((short)(65)))]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();


        /// <summary>
        /// At takes an int position, while the indexer and Remove take a VARIANT Index. Each lookup
        /// has to use the parameter type it declares.
        /// </summary>
        [DispId(23)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGColumn At([In] int Position);


        /// <summary>
        /// Omitting ColumnKey compiles the declared default into the call site, so the call still
        /// sends a BSTR.
        /// </summary>
        [DispId(24)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGColumn Add([In, MarshalAs(UnmanagedType.BStr)] string ColumnKey = "");


        /// <summary>
        /// Position is required and comes first; ColumnKey has the same call-site default as in
        /// Add.
        /// </summary>
        [DispId(25)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SGColumn InsertAt(
                [In] int Position, 
                [In, MarshalAs(UnmanagedType.BStr)] string ColumnKey = "");


        /// <summary>
        /// Remove sends its Index as a VARIANT, while RemoveAt sends an int; the two removal calls
        /// take different argument types.
        /// </summary>
        [DispId(26)]
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);


        [DispId(27)]
        void RemoveAt([In] int Position);


        /// <summary>
        /// DefaultParameterValue(true) makes an omitted RemoveHeading argument arrive as true.
        /// </summary>
        [DispId(28)]
        void RemoveAll([In, Optional, DefaultParameterValue(true)] bool RemoveHeading);


        [DispId(29)]
        void SetDefinition([In, MarshalAs(UnmanagedType.BStr)] string XMLDefinition);


        [DispId(30)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDefinition();

        [DispId(0)]
        SGColumn this[[In()] object Index] { [DispId(0)] get; }

        [DispId(31)]
        int Count { [DispId(31)] get; }

        /// <summary>
        /// Last is read-only and returns one column reference without any index argument.
        /// </summary>
        [DispId(32)]
        SGColumn Last { [DispId(32)] get; }
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("86F749D2-360F-11D3-B736-008048E27A77")]
    [ComImport()]
    public interface IsgCondition
    {

        /// <summary>
        /// Op and Val1 are required. Val2 may be omitted, and CaseSensitive is sent as true when
        /// the caller leaves it out.
        /// </summary>
        [DispId(20)]
        void Set(
                [In] sgOperator Op, 
                [In, MarshalAs(UnmanagedType.Struct)] object Val1, 
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object Val2, 
                [In, Optional, DefaultParameterValue(true)] bool CaseSensitive);


        [DispId(21)]
        void SetDefinition([In, MarshalAs(UnmanagedType.BStr)] string XMLDefinition);


        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDefinition();

        /// <summary>
        /// Operator, Value1 and Value2 can also be read and written individually after Set has been
        /// called.
        /// </summary>
        [DispId(23)]
        sgOperator Operator { [DispId(23)] get; [DispId(23)] set; }

        [DispId(24)]
        object Value1 { [DispId(24)] get; [DispId(24)] set; }

        [DispId(25)]
        object Value2 { [DispId(25)] get; [DispId(25)] set; }
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("BDCD56E9-BC22-4FE6-8BB7-90B785B163BB")]
    [ComImport()]
    public interface IsgConditionTest
    {

        /// <summary>
        /// Value and Tag are both VARIANTs. The bool result, like other bool members of these
        /// interfaces, is marshaled as a COM boolean.
        /// </summary>
        [DispId(1)]
        bool Test(
                [In, MarshalAs(UnmanagedType.Struct)] object Value, 
                [In, MarshalAs(UnmanagedType.Struct)] object Tag);
    }


    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("5A77B360-9785-11D3-90C2-008048E27A77")]
    [ComImport()]
    public interface IsgDataObject
    {

        [DispId(1)]
        void Clear();


        /// <summary>
        /// GetFormat and GetData take the format as a 16-bit short. GetFormat returns a bool and
        /// GetData returns whatever VARIANT the object holds.
        /// </summary>
        [DispId(2)]
        bool GetFormat([In] short Format);


        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetData([In] short Format);


        /// <summary>
        /// Both SetData arguments are optional VARIANTs, so a caller can omit either one.
        /// </summary>
        [DispId(4)]
        void SetData(
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object Value, 
                [In, Optional, MarshalAs(UnmanagedType.Struct)] object Format);
    }


    /// <summary>
    /// Only the enumerator is declared, with no Count or indexer, so the list can only be walked
    /// with foreach.
    /// </summary>
    [TypeLibTypeAttribute(((short)(4288)))]
    [Guid("EBBD2650-3EBF-43FB-B0B7-D9650BB35695")]
    [ComImport()]
    public interface IsgFileList : System.Collections.IEnumerable
    {

        [TypeLibFuncAttribute(((short)(65)))]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }
}
