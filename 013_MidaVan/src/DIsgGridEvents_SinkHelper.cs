namespace MidaVan {
    using System;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class DIsgGridEvents_SinkHelper : DIsgGridEvents {
        
        // Methods
        public void BeforeGroupChange(sgGroupOperation operation, int groupOrColIndex, int newIndex, ref sgSortOrder sortOrder, ref sgSortType sortType, ref bool showFooter, ref bool cancel) {
            // Every event method in this class follows the same rule. If no handler is assigned,
            // the call returns at once. Any ref arguments then go back to the grid with the values
            // the grid passed in, so cancel flags and sort settings stay unchanged.
            if (this.m_BeforeGroupChangeDelegate != null) {
                // The ref parameters are passed straight through. Whatever the handler writes to
                // sortOrder, sortType, showFooter or cancel is what the grid receives when this
                // method returns.
                this.m_BeforeGroupChangeDelegate(operation, groupOrColIndex, newIndex, ref sortOrder, ref sortType, ref showFooter, ref cancel);
            }
        }
        
        /// <summary>
        /// This is a notification only. It has no ref parameters, so the handler's return state is
        /// ignored.
        /// </summary>
        public void AfterGroupChange(sgGroupOperation operation, int groupOrColIndex) {
            if (this.m_AfterGroupChangeDelegate != null) {
                this.m_AfterGroupChangeDelegate(operation, groupOrColIndex);
            }
        }
        
        /// <summary>
        /// data1 and data2 are passed by value as object. Any change must be made through the
        /// objects themselves, not by reassigning the parameters.
        /// </summary>
        public void PostMessageEvent(int messageID, object data1, object data2) {
            if (this.m_PostMessageEventDelegate != null) {
                this.m_PostMessageEventDelegate(messageID, data1, data2);
            }
        }
        
        /// <summary>
        /// cancelPrint is ref. A handler can set it to stop the print run. If no handler is assigned, the
        /// grid's value is kept.
        /// </summary>
        public void PrintStart(ref bool cancelPrint) {
            if (this.m_PrintStartDelegate != null) {
                this.m_PrintStartDelegate(ref cancelPrint);
            }
        }
        
        public void PrintEnd() {
            if (this.m_PrintEndDelegate != null) {
                this.m_PrintEndDelegate();
            }
        }
        
        /// <summary>
        /// cancelPrint is ref. The value the handler leaves in it is what the grid reads back.
        /// </summary>
        public void PageStart(int pageNumber, ref bool cancelPrint) {
            if (this.m_PageStartDelegate != null) {
                this.m_PageStartDelegate(pageNumber, ref cancelPrint);
            }
        }
        
        public void PageEnd(int pageNumber) {
            if (this.m_PageEndDelegate != null) {
                this.m_PageEndDelegate(pageNumber);
            }
        }
        
        public void MouseDownEdit(short button, short shift, int x, int y) {
            if (this.m_MouseDownEditDelegate != null) {
                this.m_MouseDownEditDelegate(button, shift, x, y);
            }
        }
        
        public void MouseUpEdit(short button, short shift, int x, int y) {
            if (this.m_MouseUpEditDelegate != null) {
                this.m_MouseUpEditDelegate(button, shift, x, y);
            }
        }
        
        public void MouseClickEdit() {
            if (this.m_MouseClickEditDelegate != null) {
                this.m_MouseClickEditDelegate();
            }
        }
        
        public void MouseDblClickEdit() {
            if (this.m_MouseDblClickEditDelegate != null) {
                this.m_MouseDblClickEditDelegate();
            }
        }
        
        /// <summary>
        /// cancelMove is returned to the grid. If it is not assigned, the grid's initial value is
        /// used.
        /// </summary>
        public void BeforeRowColChange(ref bool cancelMove) {
            if (this.m_BeforeRowColChangeDelegate != null) {
                this.m_BeforeRowColChangeDelegate(ref cancelMove);
            }
        }
        
        public void RowColChange(int lastRowKey, int lastColIndex) {
            if (this.m_RowColChangeDelegate != null) {
                this.m_RowColChangeDelegate(lastRowKey, lastColIndex);
            }
        }
        
        /// <summary>
        /// cancelSelect is ref, the same as cancelMove in BeforeRowColChange.
        /// </summary>
        public void SelChange(ref bool cancelSelect) {
            if (this.m_SelChangeDelegate != null) {
                this.m_SelChangeDelegate(ref cancelSelect);
            }
        }
        
        /// <summary>
        /// width, height, scrollTipText and picture are ref parameters. A handler can replace the
        /// tip's size, text and picture, and the new values go back to the grid. The style object is
        /// passed by reference type, so changes made to its members are also seen by the caller.
        /// </summary>
        public void FetchScrollTip(sgScrollTip bar, object rowColIndex, ref float width, ref float height, ref string scrollTipText, ref object picture, SGStyle tipStyle) {
            if (this.m_FetchScrollTipDelegate != null) {
                this.m_FetchScrollTipDelegate(bar, rowColIndex, ref width, ref height, ref scrollTipText, ref picture, tipStyle);
            }
        }
        
        /// <summary>
        /// This has the same contract as the scroll tip. Changes to width, height, cellTipText and
        /// picture come back through the ref parameters. If no handler is assigned, all four keep
        /// the values the grid supplied.
        /// </summary>
        public void FetchCellTip(int rowKey, int colIndex, sgCellKind cellKind, ref float width, ref float height, ref string cellTipText, ref object picture, SGStyle tipStyle) {
            if (this.m_FetchCellTipDelegate != null) {
                this.m_FetchCellTipDelegate(rowKey, colIndex, cellKind, ref width, ref height, ref cellTipText, ref picture, tipStyle);
            }
        }
        
        public void FetchGroupHeaderStyle(short groupIndex, int rowKey, SGStyle headerStyle) {
            if (this.m_FetchGroupHeaderStyleDelegate != null) {
                this.m_FetchGroupHeaderStyleDelegate(groupIndex, rowKey, headerStyle);
            }
        }
        
        /// <summary>
        /// text, pictureExpanded and pictureCollapsed are ref parameters, so a handler can supply
        /// all three for the header of this group at this row.
        /// </summary>
        public void FetchGroupHeaderData(short groupIndex, int rowKey, ref string text, ref object pictureExpanded, ref object pictureCollapsed) {
            if (this.m_FetchGroupHeaderDataDelegate != null) {
                this.m_FetchGroupHeaderDataDelegate(groupIndex, rowKey, ref text, ref pictureExpanded, ref pictureCollapsed);
            }
        }
        
        public void FetchGroupFooterStyle(short groupIndex, int rowKey, SGStyle footerStyle) {
            if (this.m_FetchGroupFooterStyleDelegate != null) {
                this.m_FetchGroupFooterStyleDelegate(groupIndex, rowKey, footerStyle);
            }
        }
        
        /// <summary>
        /// The footer text is ref. If it is not assigned, the text the grid passed in is what comes
        /// back.
        /// </summary>
        public void FetchGroupFooterText(short groupIndex, int rowKey, ref string text) {
            if (this.m_FetchGroupFooterTextDelegate != null) {
                this.m_FetchGroupFooterTextDelegate(groupIndex, rowKey, ref text);
            }
        }
        
        public void AfterGroupExpand(short groupIndex, int rowKey) {
            if (this.m_AfterGroupExpandDelegate != null) {
                this.m_AfterGroupExpandDelegate(groupIndex, rowKey);
            }
        }
        
        public void AfterGroupCollapse(short groupIndex, int rowKey) {
            if (this.m_AfterGroupCollapseDelegate != null) {
                this.m_AfterGroupCollapseDelegate(groupIndex, rowKey);
            }
        }
        
        /// <summary>
        /// result is the only output here. If no handler is assigned, it keeps the value the
        /// grid set before raising the event.
        /// </summary>
        public void CompareCells(int rowKey1, int colIndex1, int rowKey2, int colIndex2, ref short result) {
            if (this.m_CompareCellsDelegate != null) {
                this.m_CompareCellsDelegate(rowKey1, colIndex1, rowKey2, colIndex2, ref result);
            }
        }
        
        /// <summary>
        /// cancelSort is ref. A handler can set it to stop the click-sort. If no handler
        /// is assigned, the grid's initial value is used.
        /// </summary>
        public void BeforeClickSort(int colIndex, ref bool cancelSort) {
            if (this.m_BeforeClickSortDelegate != null) {
                this.m_BeforeClickSortDelegate(colIndex, ref cancelSort);
            }
        }
        
        public void AfterClickSort(int colIndex) {
            if (this.m_AfterClickSortDelegate != null) {
                this.m_AfterClickSortDelegate(colIndex);
            }
        }
        
        /// <summary>
        /// rowBookmark is passed by value and value by ref. Only a change to value reaches the
        /// caller.
        /// </summary>
        public void FetchColumnData(int rowKey, int colIndex, object rowBookmark, ref object value) {
            if (this.m_FetchColumnDataDelegate != null) {
                this.m_FetchColumnDataDelegate(rowKey, colIndex, rowBookmark, ref value);
            }
        }
        
        /// <summary>
        /// All four scroll positions are inputs only, and nothing is returned to the grid.
        /// </summary>
        public void AfterScroll(int oldTopRow, int oldLeftCol, int newTopRow, int newLeftCol) {
            if (this.m_AfterScrollDelegate != null) {
                this.m_AfterScrollDelegate(oldTopRow, oldLeftCol, newTopRow, newLeftCol);
            }
        }
        
        public void DataSourceChanged() {
            if (this.m_DataSourceChangedDelegate != null) {
                this.m_DataSourceChangedDelegate();
            }
        }
        
        public void ValueItemError(int colIndex) {
            if (this.m_ValueItemErrorDelegate != null) {
                this.m_ValueItemErrorDelegate(colIndex);
            }
        }
        
        /// <summary>
        /// AllowedEffects is ref, so a handler can narrow or widen the drag effects the grid
        /// started with.
        /// </summary>
        public void OLEStartDrag(SGDataObject data, ref int AllowedEffects) {
            if (this.m_OLEStartDragDelegate != null) {
                this.m_OLEStartDragDelegate(data, ref AllowedEffects);
            }
        }
        
        /// <summary>
        /// Effect and DefaultCursors are both ref and are returned to the grid after the handler
        /// runs.
        /// </summary>
        public void OLEGiveFeedback(ref int Effect, ref bool DefaultCursors) {
            if (this.m_OLEGiveFeedbackDelegate != null) {
                this.m_OLEGiveFeedbackDelegate(ref Effect, ref DefaultCursors);
            }
        }
        
        /// <summary>
        /// DataFormat is ref and can be changed by the handler before control returns to the grid.
        /// </summary>
        public void OLESetData(SGDataObject data, ref short DataFormat) {
            if (this.m_OLESetDataDelegate != null) {
                this.m_OLESetDataDelegate(data, ref DataFormat);
            }
        }
        
        /// <summary>
        /// Effect is ref. The handler sees the effect the grid reports and can overwrite it.
        /// </summary>
        public void OLECompleteDrag(ref int Effect) {
            if (this.m_OLECompleteDragDelegate != null) {
                this.m_OLECompleteDragDelegate(ref Effect);
            }
        }
        
        /// <summary>
        /// Effect and State are ref. Button, Shift, x and y are passed by value, so changing them
        /// in a handler has no effect on the caller.
        /// </summary>
        public void OLEDragOver(SGDataObject data, ref int Effect, short Button, short Shift, float x, float y, ref short State) {
            if (this.m_OLEDragOverDelegate != null) {
                this.m_OLEDragOverDelegate(data, ref Effect, Button, Shift, x, y, ref State);
            }
        }
        
        /// <summary>
        /// Only Effect is ref here. The mouse button, shift state and coordinates are inputs only.
        /// </summary>
        public void OLEDragDrop(SGDataObject data, ref int Effect, short Button, short Shift, float x, float y) {
            if (this.m_OLEDragDropDelegate != null) {
                this.m_OLEDragDropDelegate(data, ref Effect, Button, Shift, x, y);
            }
        }
        
        public void DropDownOpen() {
            if (this.m_DropDownOpenDelegate != null) {
                this.m_DropDownOpenDelegate();
            }
        }
        
        /// <summary>
        /// cellValue is passed by value. Any change the handler makes to the cell's style must go
        /// through the cellStyle object.
        /// </summary>
        public void FetchCellStyle(int rowKey, int colIndex, object cellValue, SGStyle cellStyle) {
            if (this.m_FetchCellStyleDelegate != null) {
                this.m_FetchCellStyleDelegate(rowKey, colIndex, cellValue, cellStyle);
            }
        }
        
        /// <summary>
        /// cancel is ref. If it is left as the grid passed it, including when no handler is
        /// assigned, the grid's own decision about the add stands.
        /// </summary>
        public void VirtualAddRow(SGRowBuffer rowBuffer, ref bool cancel) {
            if (this.m_VirtualAddRowDelegate != null) {
                this.m_VirtualAddRowDelegate(rowBuffer, ref cancel);
            }
        }
        
        /// <summary>
        /// rowBookmark is passed by value. Only cancel is returned to the grid.
        /// </summary>
        public void VirtualDeleteRow(int rowIndex, object rowBookmark, ref bool cancel) {
            if (this.m_VirtualDeleteRowDelegate != null) {
                this.m_VirtualDeleteRowDelegate(rowIndex, rowBookmark, ref cancel);
            }
        }
        
        /// <summary>
        /// This event has no ref parameters. The handler fills in or reads the row buffer object
        /// itself.
        /// </summary>
        public void VirtualReadData(SGRowBuffer rowBuffer) {
            if (this.m_VirtualReadDataDelegate != null) {
                this.m_VirtualReadDataDelegate(rowBuffer);
            }
        }
        
        /// <summary>
        /// cancel is ref. The buffer object is shared with the grid, and cancel is the only value
        /// copied back.
        /// </summary>
        public void VirtualWriteData(SGRowBuffer rowBuffer, ref bool cancel) {
            if (this.m_VirtualWriteDataDelegate != null) {
                this.m_VirtualWriteDataDelegate(rowBuffer, ref cancel);
            }
        }
        
        /// <summary>
        /// value is ref and typed as object. A handler can return any value through it, and
        /// the grid decides how to use it.
        /// </summary>
        public void FormatText(int rowKey, int colIndex, sgCellKind cellKind, ref object value) {
            if (this.m_FormatTextDelegate != null) {
                this.m_FormatTextDelegate(rowKey, colIndex, cellKind, ref value);
            }
        }
        
        public void GroupByBoxHeaderClick(int groupIndex) {
            if (this.m_GroupByBoxHeaderClickDelegate != null) {
                this.m_GroupByBoxHeaderClickDelegate(groupIndex);
            }
        }
        
        public void Click() {
            if (this.m_ClickDelegate != null) {
                this.m_ClickDelegate();
            }
        }
        
        public void DblClick() {
            if (this.m_DblClickDelegate != null) {
                this.m_DblClickDelegate();
            }
        }
        
        /// <summary>
        /// keyCode and shift are ref. A handler can change the key that the grid goes on to
        /// process.
        /// </summary>
        public void KeyDown(ref short keyCode, ref short shift) {
            if (this.m_KeyDownDelegate != null) {
                this.m_KeyDownDelegate(ref keyCode, ref shift);
            }
        }
        
        /// <summary>
        /// keyAscii is ref, so a handler can replace the character the grid receives.
        /// </summary>
        public void KeyPress(ref short keyAscii) {
            if (this.m_KeyPressDelegate != null) {
                this.m_KeyPressDelegate(ref keyAscii);
            }
        }
        
        /// <summary>
        /// keyCode and shift are returned to the grid after the handler runs, the same as in
        /// KeyDown.
        /// </summary>
        public void KeyUp(ref short keyCode, ref short shift) {
            if (this.m_KeyUpDelegate != null) {
                this.m_KeyUpDelegate(ref keyCode, ref shift);
            }
        }
        
        public void MouseDown(short button, short shift, int x, int y) {
            if (this.m_MouseDownDelegate != null) {
                this.m_MouseDownDelegate(button, shift, x, y);
            }
        }
        
        public void MouseMove(short button, short shift, int x, int y) {
            if (this.m_MouseMoveDelegate != null) {
                this.m_MouseMoveDelegate(button, shift, x, y);
            }
        }
        
        public void MouseUp(short button, short shift, int x, int y) {
            if (this.m_MouseUpDelegate != null) {
                this.m_MouseUpDelegate(button, shift, x, y);
            }
        }
        
        /// <summary>
        /// keyAscii is passed by value here. The only thing a handler can change is cancel.
        /// </summary>
        public void BeforeEdit(int rowKey, int colIndex, short keyAscii, ref bool cancel) {
            if (this.m_BeforeEditDelegate != null) {
                this.m_BeforeEditDelegate(rowKey, colIndex, keyAscii, ref cancel);
            }
        }
        
        public void AfterEdit(int rowKey, int colIndex) {
            if (this.m_AfterEditDelegate != null) {
                this.m_AfterEditDelegate(rowKey, colIndex);
            }
        }
        
        /// <summary>
        /// oldValue is passed by value, so a handler cannot replace it. Setting cancel is the only way
        /// to reject the edit.
        /// </summary>
        public void ValidateEdit(int rowKey, int colIndex, object oldValue, ref bool cancel) {
            if (this.m_ValidateEditDelegate != null) {
                this.m_ValidateEditDelegate(rowKey, colIndex, oldValue, ref cancel);
            }
        }
        
        /// <summary>
        /// keycode and shift are ref. rowKey and colIndex are inputs only.
        /// </summary>
        public void KeyDownEdit(int rowKey, int colIndex, ref short keycode, ref short shift) {
            if (this.m_KeyDownEditDelegate != null) {
                this.m_KeyDownEditDelegate(rowKey, colIndex, ref keycode, ref shift);
            }
        }
        
        /// <summary>
        /// keyAscii is ref, so a handler can change the character typed into the cell being edited.
        /// </summary>
        public void KeyPressEdit(int rowKey, int colIndex, ref short keyAscii) {
            if (this.m_KeyPressEditDelegate != null) {
                this.m_KeyPressEditDelegate(rowKey, colIndex, ref keyAscii);
            }
        }
        
        /// <summary>
        /// keycode and shift are ref, the same as in KeyDownEdit.
        /// </summary>
        public void KeyUpEdit(int rowKey, int colIndex, ref short keycode, ref short shift) {
            if (this.m_KeyUpEditDelegate != null) {
                this.m_KeyUpEditDelegate(rowKey, colIndex, ref keycode, ref shift);
            }
        }
        
        public void Change() {
            if (this.m_ChangeDelegate != null) {
                this.m_ChangeDelegate();
            }
        }
        
        public void ColHeadClick(int colIndex) {
            if (this.m_ColHeadClickDelegate != null) {
                this.m_ColHeadClickDelegate(colIndex);
            }
        }
        
        public void RowHeadClick(int rowKey) {
            if (this.m_RowHeadClickDelegate != null) {
                this.m_RowHeadClickDelegate(rowKey);
            }
        }
        
        public void OnInit() {
            if (this.m_OnInitDelegate != null) {
                this.m_OnInitDelegate();
            }
        }
        
        /// <summary>
        /// showMessage is ref. If no handler is assigned, it keeps the value the grid passed along
        /// with the error code.
        /// </summary>
        public void Error(int errorCode, ref bool showMessage) {
            if (this.m_ErrorDelegate != null) {
                this.m_ErrorDelegate(errorCode, ref showMessage);
            }
        }
        
        /// <summary>
        /// cancelUpdate is ref. Its value after the handler returns is what the grid sees for this
        /// update.
        /// </summary>
        public void BeforeUpdate(ref bool cancelUpdate) {
            if (this.m_BeforeUpdateDelegate != null) {
                this.m_BeforeUpdateDelegate(ref cancelUpdate);
            }
        }
        
        public void AfterUpdate() {
            if (this.m_AfterUpdateDelegate != null) {
                this.m_AfterUpdateDelegate();
            }
        }
        
        /// <summary>
        /// cancelDelete is ref and is returned to the grid before the delete.
        /// </summary>
        public void BeforeDelete(ref bool cancelDelete) {
            if (this.m_BeforeDeleteDelegate != null) {
                this.m_BeforeDeleteDelegate(ref cancelDelete);
            }
        }
        
        public void AfterDelete() {
            if (this.m_AfterDeleteDelegate != null) {
                this.m_AfterDeleteDelegate();
            }
        }
        
        /// <summary>
        /// cancelInsert is ref and is returned to the grid before the insert.
        /// </summary>
        public void BeforeInsert(ref bool cancelInsert) {
            if (this.m_BeforeInsertDelegate != null) {
                this.m_BeforeInsertDelegate(ref cancelInsert);
            }
        }
        
        public void AfterInsert() {
            if (this.m_AfterInsertDelegate != null) {
                this.m_AfterInsertDelegate();
            }
        }
        
        /// <summary>
        /// cancel is ref. rowKey and colIndex are inputs only.
        /// </summary>
        public void ButtonClick(int rowKey, int colIndex, ref bool cancel) {
            if (this.m_ButtonClickDelegate != null) {
                this.m_ButtonClickDelegate(rowKey, colIndex, ref cancel);
            }
        }
        
        /// <summary>
        /// Only cancelMove goes back to the grid. colIndex and newPosition are inputs only.
        /// </summary>
        public void ColMove(int colIndex, int newPosition, ref bool cancelMove) {
            if (this.m_ColMoveDelegate != null) {
                this.m_ColMoveDelegate(colIndex, newPosition, ref cancelMove);
            }
        }
        
        /// <summary>
        /// cancelResize is ref, so a handler can block the resize of this column.
        /// </summary>
        public void ColResize(int colIndex, ref bool cancelResize) {
            if (this.m_ColResizeDelegate != null) {
                this.m_ColResizeDelegate(colIndex, ref cancelResize);
            }
        }
        
        /// <summary>
        /// cancelHide is ref, so a handler can block hiding this column.
        /// </summary>
        public void ColHide(int colIndex, ref bool cancelHide) {
            if (this.m_ColHideDelegate != null) {
                this.m_ColHideDelegate(colIndex, ref cancelHide);
            }
        }
        
        /// <summary>
        /// Only cancelMove goes back to the grid. rowKey and newPosition are inputs only.
        /// </summary>
        public void RowMove(int rowKey, int newPosition, ref bool cancelMove) {
            if (this.m_RowMoveDelegate != null) {
                this.m_RowMoveDelegate(rowKey, newPosition, ref cancelMove);
            }
        }
        
        /// <summary>
        /// cancelResize is ref, so a handler can block the resize of this row.
        /// </summary>
        public void RowResize(int rowKey, ref bool cancelResize) {
            if (this.m_RowResizeDelegate != null) {
                this.m_RowResizeDelegate(rowKey, ref cancelResize);
            }
        }
        
        /// <summary>
        /// cancelHide is ref, so a handler can block hiding this row.
        /// </summary>
        public void RowHide(int rowKey, ref bool cancelHide) {
            if (this.m_RowHideDelegate != null) {
                this.m_RowHideDelegate(rowKey, ref cancelHide);
            }
        }
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly can create a sink. Every
        /// handler starts as null, which means each event is ignored until the host assigns a
        /// delegate.
        /// </summary>
        internal DIsgGridEvents_SinkHelper() {
            // The cookie starts at 0. Nothing in this class reads or changes it after
            // construction.
            this.m_dwCookie = 0;
            this.m_BeforeGroupChangeDelegate = null;
            this.m_AfterGroupChangeDelegate = null;
            this.m_PostMessageEventDelegate = null;
            this.m_PrintStartDelegate = null;
            this.m_PrintEndDelegate = null;
            this.m_PageStartDelegate = null;
            this.m_PageEndDelegate = null;
            this.m_MouseDownEditDelegate = null;
            this.m_MouseUpEditDelegate = null;
            this.m_MouseClickEditDelegate = null;
            this.m_MouseDblClickEditDelegate = null;
            this.m_BeforeRowColChangeDelegate = null;
            this.m_RowColChangeDelegate = null;
            this.m_SelChangeDelegate = null;
            this.m_FetchScrollTipDelegate = null;
            this.m_FetchCellTipDelegate = null;
            this.m_FetchGroupHeaderStyleDelegate = null;
            this.m_FetchGroupHeaderDataDelegate = null;
            this.m_FetchGroupFooterStyleDelegate = null;
            this.m_FetchGroupFooterTextDelegate = null;
            this.m_AfterGroupExpandDelegate = null;
            this.m_AfterGroupCollapseDelegate = null;
            this.m_CompareCellsDelegate = null;
            this.m_BeforeClickSortDelegate = null;
            this.m_AfterClickSortDelegate = null;
            this.m_FetchColumnDataDelegate = null;
            this.m_AfterScrollDelegate = null;
            this.m_DataSourceChangedDelegate = null;
            this.m_ValueItemErrorDelegate = null;
            this.m_OLEStartDragDelegate = null;
            this.m_OLEGiveFeedbackDelegate = null;
            this.m_OLESetDataDelegate = null;
            this.m_OLECompleteDragDelegate = null;
            this.m_OLEDragOverDelegate = null;
            this.m_OLEDragDropDelegate = null;
            this.m_DropDownOpenDelegate = null;
            this.m_FetchCellStyleDelegate = null;
            this.m_VirtualAddRowDelegate = null;
            this.m_VirtualDeleteRowDelegate = null;
            this.m_VirtualReadDataDelegate = null;
            this.m_VirtualWriteDataDelegate = null;
            this.m_FormatTextDelegate = null;
            this.m_GroupByBoxHeaderClickDelegate = null;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_BeforeEditDelegate = null;
            this.m_AfterEditDelegate = null;
            this.m_ValidateEditDelegate = null;
            this.m_KeyDownEditDelegate = null;
            this.m_KeyPressEditDelegate = null;
            this.m_KeyUpEditDelegate = null;
            this.m_ChangeDelegate = null;
            this.m_ColHeadClickDelegate = null;
            this.m_RowHeadClickDelegate = null;
            this.m_OnInitDelegate = null;
            this.m_ErrorDelegate = null;
            this.m_BeforeUpdateDelegate = null;
            this.m_AfterUpdateDelegate = null;
            this.m_BeforeDeleteDelegate = null;
            this.m_AfterDeleteDelegate = null;
            this.m_BeforeInsertDelegate = null;
            this.m_AfterInsertDelegate = null;
            this.m_ButtonClickDelegate = null;
            this.m_ColMoveDelegate = null;
            this.m_ColResizeDelegate = null;
            this.m_ColHideDelegate = null;
            this.m_RowMoveDelegate = null;
            this.m_RowResizeDelegate = null;
            this.m_RowHideDelegate = null;
        }
        
        // Fields
        public DIsgGridEvents_BeforeGroupChangeEventHandler m_BeforeGroupChangeDelegate;
        /// <summary>
        /// Each field holds the single delegate for one grid event. The fields are public so they
        /// can be assigned from outside the class, and a null field means that event is ignored.
        /// </summary>
        public DIsgGridEvents_AfterGroupChangeEventHandler m_AfterGroupChangeDelegate;
        public DIsgGridEvents_PostMessageEventEventHandler m_PostMessageEventDelegate;
        public DIsgGridEvents_PrintStartEventHandler m_PrintStartDelegate;
        public DIsgGridEvents_PrintEndEventHandler m_PrintEndDelegate;
        public DIsgGridEvents_PageStartEventHandler m_PageStartDelegate;
        public DIsgGridEvents_PageEndEventHandler m_PageEndDelegate;
        public DIsgGridEvents_MouseDownEditEventHandler m_MouseDownEditDelegate;
        public DIsgGridEvents_MouseUpEditEventHandler m_MouseUpEditDelegate;
        public DIsgGridEvents_MouseClickEditEventHandler m_MouseClickEditDelegate;
        public DIsgGridEvents_MouseDblClickEditEventHandler m_MouseDblClickEditDelegate;
        public DIsgGridEvents_BeforeRowColChangeEventHandler m_BeforeRowColChangeDelegate;
        public DIsgGridEvents_RowColChangeEventHandler m_RowColChangeDelegate;
        public DIsgGridEvents_SelChangeEventHandler m_SelChangeDelegate;
        public DIsgGridEvents_FetchScrollTipEventHandler m_FetchScrollTipDelegate;
        public DIsgGridEvents_FetchCellTipEventHandler m_FetchCellTipDelegate;
        public DIsgGridEvents_FetchGroupHeaderStyleEventHandler m_FetchGroupHeaderStyleDelegate;
        public DIsgGridEvents_FetchGroupHeaderDataEventHandler m_FetchGroupHeaderDataDelegate;
        public DIsgGridEvents_FetchGroupFooterStyleEventHandler m_FetchGroupFooterStyleDelegate;
        public DIsgGridEvents_FetchGroupFooterTextEventHandler m_FetchGroupFooterTextDelegate;
        public DIsgGridEvents_AfterGroupExpandEventHandler m_AfterGroupExpandDelegate;
        public DIsgGridEvents_AfterGroupCollapseEventHandler m_AfterGroupCollapseDelegate;
        public DIsgGridEvents_CompareCellsEventHandler m_CompareCellsDelegate;
        public DIsgGridEvents_BeforeClickSortEventHandler m_BeforeClickSortDelegate;
        public DIsgGridEvents_AfterClickSortEventHandler m_AfterClickSortDelegate;
        public DIsgGridEvents_FetchColumnDataEventHandler m_FetchColumnDataDelegate;
        public DIsgGridEvents_AfterScrollEventHandler m_AfterScrollDelegate;
        public DIsgGridEvents_DataSourceChangedEventHandler m_DataSourceChangedDelegate;
        public DIsgGridEvents_ValueItemErrorEventHandler m_ValueItemErrorDelegate;
        public DIsgGridEvents_OLEStartDragEventHandler m_OLEStartDragDelegate;
        public DIsgGridEvents_OLEGiveFeedbackEventHandler m_OLEGiveFeedbackDelegate;
        public DIsgGridEvents_OLESetDataEventHandler m_OLESetDataDelegate;
        public DIsgGridEvents_OLECompleteDragEventHandler m_OLECompleteDragDelegate;
        public DIsgGridEvents_OLEDragOverEventHandler m_OLEDragOverDelegate;
        public DIsgGridEvents_OLEDragDropEventHandler m_OLEDragDropDelegate;
        public DIsgGridEvents_DropDownOpenEventHandler m_DropDownOpenDelegate;
        public DIsgGridEvents_FetchCellStyleEventHandler m_FetchCellStyleDelegate;
        public DIsgGridEvents_VirtualAddRowEventHandler m_VirtualAddRowDelegate;
        public DIsgGridEvents_VirtualDeleteRowEventHandler m_VirtualDeleteRowDelegate;
        public DIsgGridEvents_VirtualReadDataEventHandler m_VirtualReadDataDelegate;
        public DIsgGridEvents_VirtualWriteDataEventHandler m_VirtualWriteDataDelegate;
        public DIsgGridEvents_FormatTextEventHandler m_FormatTextDelegate;
        public DIsgGridEvents_GroupByBoxHeaderClickEventHandler m_GroupByBoxHeaderClickDelegate;
        public DIsgGridEvents_ClickEventHandler m_ClickDelegate;
        public DIsgGridEvents_DblClickEventHandler m_DblClickDelegate;
        public DIsgGridEvents_KeyDownEventHandler m_KeyDownDelegate;
        public DIsgGridEvents_KeyPressEventHandler m_KeyPressDelegate;
        public DIsgGridEvents_KeyUpEventHandler m_KeyUpDelegate;
        public DIsgGridEvents_MouseDownEventHandler m_MouseDownDelegate;
        public DIsgGridEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public DIsgGridEvents_MouseUpEventHandler m_MouseUpDelegate;
        public DIsgGridEvents_BeforeEditEventHandler m_BeforeEditDelegate;
        public DIsgGridEvents_AfterEditEventHandler m_AfterEditDelegate;
        public DIsgGridEvents_ValidateEditEventHandler m_ValidateEditDelegate;
        public DIsgGridEvents_KeyDownEditEventHandler m_KeyDownEditDelegate;
        public DIsgGridEvents_KeyPressEditEventHandler m_KeyPressEditDelegate;
        public DIsgGridEvents_KeyUpEditEventHandler m_KeyUpEditDelegate;
        public DIsgGridEvents_ChangeEventHandler m_ChangeDelegate;
        public DIsgGridEvents_ColHeadClickEventHandler m_ColHeadClickDelegate;
        public DIsgGridEvents_RowHeadClickEventHandler m_RowHeadClickDelegate;
        public DIsgGridEvents_OnInitEventHandler m_OnInitDelegate;
        public DIsgGridEvents_ErrorEventHandler m_ErrorDelegate;
        public DIsgGridEvents_BeforeUpdateEventHandler m_BeforeUpdateDelegate;
        public DIsgGridEvents_AfterUpdateEventHandler m_AfterUpdateDelegate;
        public DIsgGridEvents_BeforeDeleteEventHandler m_BeforeDeleteDelegate;
        public DIsgGridEvents_AfterDeleteEventHandler m_AfterDeleteDelegate;
        public DIsgGridEvents_BeforeInsertEventHandler m_BeforeInsertDelegate;
        public DIsgGridEvents_AfterInsertEventHandler m_AfterInsertDelegate;
        public DIsgGridEvents_ButtonClickEventHandler m_ButtonClickDelegate;
        public DIsgGridEvents_ColMoveEventHandler m_ColMoveDelegate;
        public DIsgGridEvents_ColResizeEventHandler m_ColResizeDelegate;
        public DIsgGridEvents_ColHideEventHandler m_ColHideDelegate;
        public DIsgGridEvents_RowMoveEventHandler m_RowMoveDelegate;
        public DIsgGridEvents_RowResizeEventHandler m_RowResizeDelegate;
        public DIsgGridEvents_RowHideEventHandler m_RowHideDelegate;
        /// <summary>
        /// This value is kept with the sink but is never used by any of the event methods shown
        /// here.
        /// </summary>
        public int m_dwCookie;
    }
}
