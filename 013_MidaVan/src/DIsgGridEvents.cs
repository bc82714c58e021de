/*
 * Declares the outgoing event interface of a COM grid control so that .NET code can receive its
 * events through IDispatch. The control invokes each member by its dispatch id, so the DispId
 * value decides which handler runs, not the member's name or position. Many members take ref
 * parameters, which carry a value the handler writes back to the caller, most often a bool named
 * Cancel or similar. The delegate types named after these events repeat their parameter lists, so
 * a change to a signature here has to be matched in the delegate of the same name.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport declares this as an existing COM interface identified by the GUID below, and event
    /// sinks are matched to the control's event source by that GUID, so it has to stay exactly as
    /// written. InterfaceIsIDispatch means every call arrives through IDispatch::Invoke, so only
    /// the dispatch ids and argument types have to agree with the control.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("97BD7A15-77E0-11D2-8EAE-008048E27A77")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4224)))]
    public interface DIsgGridEvents {
        /// <summary>
        /// Ids -600 through -607 are the standard OLE dispatch ids for the stock Click, DblClick,
        /// KeyDown, KeyPress, KeyUp, MouseDown, MouseMove and MouseUp events, which is why these
        /// eight are negative while the grid's own events count up from 1.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-600)]
        void Click();
        [System.Runtime.InteropServices.DispIdAttribute(-601)]
        void DblClick();
        /// <summary>
        /// KeyCode and Shift are passed by reference, so a value the handler writes to either goes
        /// back to the caller once the handler returns.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-602)]
        void KeyDown(ref short KeyCode, ref short Shift);
        /// <summary>
        /// KeyASCII is a by-reference short, so the handler can overwrite the character code it was
        /// given.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-603)]
        void KeyPress(ref short KeyASCII);
        [System.Runtime.InteropServices.DispIdAttribute(-604)]
        void KeyUp(ref short KeyCode, ref short Shift);
        /// <summary>
        /// X and Y are plain ints; the stdole.OLE_XPOS_PIXELS and OLE_YPOS_PIXELS aliases only
        /// record that the type library declares them as pixel positions. Button and Shift are by
        /// value here, unlike the key events, so the handler cannot change them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-605)]
        void MouseDown(short Button, short Shift, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int X, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int Y);
        [System.Runtime.InteropServices.DispIdAttribute(-606)]
        void MouseMove(short Button, short Shift, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int X, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int Y);
        [System.Runtime.InteropServices.DispIdAttribute(-607)]
        void MouseUp(short Button, short Shift, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int X, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int Y);
        /// <summary>
        /// KeyASCII is by value here, unlike in KeyPress, so the handler can read it but not
        /// replace it; only Cancel goes back to the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void BeforeEdit(int RowKey, int ColIndex, short KeyASCII, ref bool Cancel);
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void AfterEdit(int RowKey, int ColIndex);
        /// <summary>
        /// UnmanagedType.Struct marshals OldValue as a VARIANT, so it arrives as a boxed value of
        /// whatever type the VARIANT held, or null for an empty VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void ValidateEdit(int RowKey, int ColIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object OldValue, ref bool Cancel);
        /// <summary>
        /// KeyDownEdit, KeyPressEdit and KeyUpEdit repeat KeyDown, KeyPress and KeyUp with a row
        /// key and column index in front, and keep the key arguments by reference.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void KeyDownEdit(int RowKey, int ColIndex, ref short KeyCode, ref short Shift);
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void KeyPressEdit(int RowKey, int ColIndex, ref short KeyASCII);
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void KeyUpEdit(int RowKey, int ColIndex, ref short KeyCode, ref short Shift);
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void Change();
        /// <summary>
        /// Columns arrive as ColIndex and rows as RowKey in most events here; VirtualDeleteRow
        /// alone takes a RowIndex, so the two row parameters are kept under different names.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void ColHeadClick(int ColIndex);
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void RowHeadClick(int RowKey);
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void OnInit();
        /// <summary>
        /// ErrorCode is by value, while ShowMessage is by reference, so whatever the handler leaves
        /// in ShowMessage is what the caller gets back.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void Error(int ErrorCode, ref bool ShowMessage);
        /// <summary>
        /// Each Before member from here to BeforeInsert takes only one by-reference bool, and each
        /// After member takes nothing, so the handler gets no row or column from the call itself.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void BeforeUpdate(ref bool CancelUpdate);
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void AfterUpdate();
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        void BeforeDelete(ref bool CancelDelete);
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        void AfterDelete();
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        void BeforeInsert(ref bool CancelInsert);
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void AfterInsert();
        /// <summary>
        /// RowKey and ColIndex are by value; only Cancel is written back.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        void ButtonClick(int RowKey, int ColIndex, ref bool Cancel);
        /// <summary>
        /// NewPosition is by value, so the handler can veto the move through CancelMove but cannot
        /// redirect it; RowMove below has the same shape for rows.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        void ColMove(int ColIndex, int NewPosition, ref bool CancelMove);
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        void ColResize(int ColIndex, ref bool CancelResize);
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        void ColHide(int ColIndex, ref bool CancelHide);
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        void RowMove(int RowKey, int NewPosition, ref bool CancelMove);
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        void RowResize(int RowKey, ref bool CancelResize);
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        void RowHide(int RowKey, ref bool CancelHide);
        /// <summary>
        /// BeforeRowColChange carries only CancelMove, while RowColChange below reports the row key
        /// and column index that were current before the change.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        void BeforeRowColChange(ref bool CancelMove);
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        void RowColChange(int LastRowKey, int LastColIndex);
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        void SelChange(ref bool CancelSelect);
        /// <summary>
        /// Width and Height are floats under the OLE_XSIZE_CONTAINER and OLE_YSIZE_CONTAINER
        /// aliases, not the int pixel positions of the mouse events. They, ScrollTipText (a BSTR)
        /// and Picture (a VARIANT) are by reference so the handler fills them in, while TipStyle is
        /// an interface pointer passed by value, so the handler changes it through its members;
        /// assigning a new object to the parameter would not reach the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        void FetchScrollTip(sgScrollTip bar, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RowColIndex, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XSIZE_CONTAINER")] ref float Width, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YSIZE_CONTAINER")] ref float Height, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string ScrollTipText, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Picture, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGStyle TipStyle);
        /// <summary>
        /// Returns the same tip outputs as FetchScrollTip, but keyed by row key, column index and
        /// an sgCellKind value in place of the scroll bar and the RowColIndex VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        void FetchCellTip(int RowKey, int ColIndex, sgCellKind CellKind, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XSIZE_CONTAINER")] ref float Width, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YSIZE_CONTAINER")] ref float Height, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string CellTipText, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Picture, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGStyle TipStyle);
        /// <summary>
        /// GroupIndex is a short here and in the other group events, while GroupByBoxHeaderClick
        /// takes an int GroupIndex. HeaderStyle is an interface pointer by value, so it is changed
        /// through its members.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        void FetchGroupHeaderStyle(short GroupIndex, int RowKey, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGStyle HeaderStyle);
        /// <summary>
        /// Text, PictureExpanded and PictureCollapsed are all by reference; the two pictures travel
        /// as VARIANTs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        void FetchGroupHeaderData(short GroupIndex, int RowKey, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Text, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PictureExpanded, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object PictureCollapsed);
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        void FetchGroupFooterStyle(short GroupIndex, int RowKey, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGStyle FooterStyle);
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        void FetchGroupFooterText(short GroupIndex, int RowKey, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string Text);
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        void AfterGroupExpand(short GroupIndex, int RowKey);
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        void AfterGroupCollapse(short GroupIndex, int RowKey);
        /// <summary>
        /// Result is a by-reference short the handler writes to report how the two cells compare;
        /// both cells are given as a row key and column index pair.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(36)]
        void CompareCells(int RowKey1, int ColIndex1, int RowKey2, int ColIndex2, ref short Result);
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        void BeforeClickSort(int ColIndex, ref bool CancelSort);
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        void AfterClickSort(int ColIndex);
        /// <summary>
        /// RowBookmark comes in as a VARIANT by value and Value goes out as a by-reference VARIANT,
        /// so the handler assigns the cell's value to Value; a null written there marshals back as
        /// an empty VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(39)]
        void FetchColumnData(int RowKey, int ColIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RowBookmark, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Value);
        /// <summary>
        /// Both old and new positions arrive in one call, so a handler can work out the distance
        /// itself: OldTopRow 10 and NewTopRow 25 means the top moved 15 rows.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        void AfterScroll(int OldTopRow, int OldLeftCol, int NewTopRow, int NewLeftCol);
        [System.Runtime.InteropServices.DispIdAttribute(41)]
        void DataSourceChanged();
        [System.Runtime.InteropServices.DispIdAttribute(42)]
        void ValueItemError(int ColIndex);
        /// <summary>
        /// The data object arrives as an interface pointer, and AllowedEffects, like Effect in the
        /// drag events below, is a by-reference int that the handler may change by writing to it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        void OLEStartDrag([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGDataObject Data, ref int AllowedEffects);
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        void OLEGiveFeedback(ref int Effect, ref bool DefaultCursors);
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        void OLESetData([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGDataObject Data, ref short DataFormat);
        [System.Runtime.InteropServices.DispIdAttribute(46)]
        void OLECompleteDrag(ref int Effect);
        /// <summary>
        /// X and Y are floats with no pixel alias here, unlike the int positions of MouseDown, and
        /// State is a by-reference short next to the by-reference Effect.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(47)]
        void OLEDragOver([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGDataObject Data, ref int Effect, short Button, short Shift, float X, float Y, ref short State);
        [System.Runtime.InteropServices.DispIdAttribute(48)]
        void OLEDragDrop([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGDataObject Data, ref int Effect, short Button, short Shift, float X, float Y);
        [System.Runtime.InteropServices.DispIdAttribute(49)]
        void DropDownOpen();
        /// <summary>
        /// CellValue arrives as a VARIANT by value; CellStyle is an interface pointer by value, so
        /// styling is done through its members.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(50)]
        void FetchCellStyle(int RowKey, int ColIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object CellValue, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGStyle CellStyle);
        /// <summary>
        /// The Virtual members exchange row data through an SGRowBuffer interface pointer;
        /// VirtualAddRow, VirtualDeleteRow and VirtualWriteData also take a by-reference Cancel,
        /// while VirtualReadData takes none.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        void VirtualAddRow([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGRowBuffer RowBuffer, ref bool Cancel);
        [System.Runtime.InteropServices.DispIdAttribute(52)]
        void VirtualDeleteRow(int RowIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object RowBookmark, ref bool Cancel);
        [System.Runtime.InteropServices.DispIdAttribute(53)]
        void VirtualReadData([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGRowBuffer RowBuffer);
        [System.Runtime.InteropServices.DispIdAttribute(54)]
        void VirtualWriteData([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SGRowBuffer RowBuffer, ref bool Cancel);
        /// <summary>
        /// Value is a by-reference VARIANT, so whatever the handler assigns to it replaces the
        /// value the caller passed in.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(55)]
        void FormatText(int RowKey, int ColIndex, sgCellKind CellKind, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Value);
        [System.Runtime.InteropServices.DispIdAttribute(56)]
        void GroupByBoxHeaderClick(int GroupIndex);
        /// <summary>
        /// SortOrder, SortType, ShowFooter and Cancel are all by reference, so the handler can
        /// change those settings as well as cancel; Operation, GroupOrColIndex and NewIndex are by
        /// value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(57)]
        void BeforeGroupChange(sgGroupOperation Operation, int GroupOrColIndex, int NewIndex, ref sgSortOrder SortOrder, ref sgSortType SortType, ref bool ShowFooter, ref bool Cancel);
        /// <summary>
        /// Only the operation and the group or column index are reported after the change; the
        /// settings adjusted in BeforeGroupChange are not passed again.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(58)]
        void AfterGroupChange(sgGroupOperation Operation, int GroupOrColIndex);
        /// <summary>
        /// The In attributes mark all three arguments as inbound only, and Data1 and Data2 are
        /// VARIANTs passed by value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(59)]
        void PostMessageEvent([System.Runtime.InteropServices.In()] int MessageID, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Data1, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Data2);
        /// <summary>
        /// CancelPrint is by reference here and in PageStart, while PageNumber in PageStart and
        /// PageEnd is by value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        void PrintStart(ref bool CancelPrint);
        [System.Runtime.InteropServices.DispIdAttribute(61)]
        void PrintEnd();
        [System.Runtime.InteropServices.DispIdAttribute(62)]
        void PageStart(int PageNumber, ref bool CancelPrint);
        [System.Runtime.InteropServices.DispIdAttribute(63)]
        void PageEnd(int PageNumber);
        /// <summary>
        /// The cell editor's mouse events, numbered down before up as the stock MouseDown and
        /// MouseUp above.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(64)]
        void MouseDownEdit(short Button, short Shift, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int X, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int Y);
        [System.Runtime.InteropServices.DispIdAttribute(65)]
        void MouseUpEdit(short Button, short Shift, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int X, [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int Y);
        /// <summary>
        /// MouseClickEdit and MouseDblClickEdit take no arguments, like the stock Click and
        /// DblClick, but use ids 66 and 67 rather than the stock negative range.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(66)]
        void MouseClickEdit();
        [System.Runtime.InteropServices.DispIdAttribute(67)]
        void MouseDblClickEdit();
    }
}
