namespace MidaVan {
    using System;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class DIsgGridEvents_SinkHelper : DIsgGridEvents {
        
        // Methods
        public void BeforeGroupChange(sgGroupOperation operation, int group, int relCol, ref sgSortOrder sortOder, ref sgSortType sortType, ref bool cancel, ref bool sort) {
            // Every event method in this class follows the same rule. If no handler is assigned,
            // the call returns at once. Any ref arguments then go back to the grid with the values
            // the grid passed in, so cancel flags and sort settings stay unchanged.
            if (this.m_BeforeGroupChangeDelegate != null) {
                // The ref parameters are passed straight through. Whatever the handler writes to
                // sortOder, sortType, cancel or sort is what the grid receives when this method
                // returns.
                this.m_BeforeGroupChangeDelegate(operation, group, relCol, ref sortOder, ref sortType, ref cancel, ref sort);
            }
        }
        
        /// <summary>
        /// This is a notification only. It has no ref parameters, so the handler's return state is
        /// ignored.
        /// </summary>
        public void AfterGroupChange(sgGroupOperation operation, int group) {
            if (this.m_AfterGroupChangeDelegate != null) {
                this.m_AfterGroupChangeDelegate(operation, group);
            }
        }
        
        /// <summary>
        /// arg and lParam are passed by value as object. Any change must be made through the
        /// objects themselves, not by reassigning the parameters.
        /// </summary>
        public void PostMessageEvent(int commandID, object arg, object lParam) {
            if (this.m_PostMessageEventDelegate != null) {
                this.m_PostMessageEventDelegate(commandID, arg, lParam);
            }
        }
        
        /// <summary>
        /// print is ref. A handler can set it to stop the print run. If no handler is assigned, the
        /// grid's value is kept.
        /// </summary>
        public void PrintStart(ref bool print) {
            if (this.m_PrintStartDelegate != null) {
                this.m_PrintStartDelegate(ref print);
            }
        }
        
        public void PrintEnd() {
            if (this.m_PrintEndDelegate != null) {
                this.m_PrintEndDelegate();
            }
        }
        
        /// <summary>
        /// ignorePageChange is ref. The value the handler leaves in it is what the grid reads back.
        /// </summary>
        public void PageStart(int pageNum, ref bool ignorePageChange) {
            if (this.m_PageStartDelegate != null) {
                this.m_PageStartDelegate(pageNum, ref ignorePageChange);
            }
        }
        
        public void PageEnd(int pageNum) {
            if (this.m_PageEndDelegate != null) {
                this.m_PageEndDelegate(pageNum);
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
        /// cancel is returned to the grid. If it is not assigned, the grid's initial value is used.
        /// </summary>
        public void BeforeRowColChange(ref bool cancel) {
            if (this.m_BeforeRowColChangeDelegate != null) {
                this.m_BeforeRowColChangeDelegate(ref cancel);
            }
        }
        
        public void RowColChange(int lastRow, int lastCol) {
            if (this.m_RowColChangeDelegate != null) {
                this.m_RowColChangeDelegate(lastRow, lastCol);
            }
        }
        
        /// <summary>
        /// cancel is ref, the same as in BeforeRowColChange.
        /// </summary>
        public void SelChange(ref bool cancel) {
            if (this.m_SelChangeDelegate != null) {
                this.m_SelChangeDelegate(ref cancel);
            }
        }
        
        /// <summary>
        /// height, width, text and backColor are ref parameters. A handler can replace the tip's
        /// size, text and colour, and the new values go back to the grid. The style object is
        /// passed by reference type, so changes made to its members are also seen by the caller.
        /// </summary>
        public void FetchScrollTip(sgScrollTip scrollTip, object position, ref float height, ref float width, ref string text, ref object backColor, SGStyle style) {
            if (this.m_FetchScrollTipDelegate != null) {
                this.m_FetchScrollTipDelegate(scrollTip, position, ref height, ref width, ref text, ref backColor, style);
            }
        }
        
        /// <summary>
        /// This has the same contract as the scroll tip. Changes to height, width, text and
        /// backColor come back through the ref parameters. If no handler is assigned, all four keep
        /// the values the grid supplied.
        /// </summary>
        public void FetchCellTip(int row, int col, sgCellKind kind, ref float height, ref float width, ref string text, ref object backColor, SGStyle style) {
            if (this.m_FetchCellTipDelegate != null) {
                this.m_FetchCellTipDelegate(row, col, kind, ref height, ref width, ref text, ref backColor, style);
            }
        }
        
        public void FetchGroupHeaderStyle(short level, int position, SGStyle style) {
            if (this.m_FetchGroupHeaderStyleDelegate != null) {
                this.m_FetchGroupHeaderStyleDelegate(level, position, style);
            }
        }
        
        /// <summary>
        /// caption, font and color are ref parameters, so a handler can supply all three for the
        /// group header at this level and position.
        /// </summary>
        public void FetchGroupHeaderData(short level, int position, ref string caption, ref object font, ref object color) {
            if (this.m_FetchGroupHeaderDataDelegate != null) {
                this.m_FetchGroupHeaderDataDelegate(level, position, ref caption, ref font, ref color);
            }
        }
        
        public void FetchGroupFooterStyle(short level, int position, SGStyle style) {
            if (this.m_FetchGroupFooterStyleDelegate != null) {
                this.m_FetchGroupFooterStyleDelegate(level, position, style);
            }
        }
        
        /// <summary>
        /// The footer text is ref. If it is not assigned, the text the grid passed in is what comes
        /// back.
        /// </summary>
        public void FetchGroupFooterText(short level, int position, ref string text) {
            if (this.m_FetchGroupFooterTextDelegate != null) {
                this.m_FetchGroupFooterTextDelegate(level, position, ref text);
            }
        }
        
        public void AfterGroupExpand(short level, int position) {
            if (this.m_AfterGroupExpandDelegate != null) {
                this.m_AfterGroupExpandDelegate(level, position);
            }
        }
        
        public void AfterGroupCollapse(short level, int position) {
            if (this.m_AfterGroupCollapseDelegate != null) {
                this.m_AfterGroupCollapseDelegate(level, position);
            }
        }
        
        /// <summary>
        /// compareResult is the only output here. If no handler is assigned, it keeps the value the
        /// grid set before raising the event.
        /// </summary>
        public void CompareCells(int row1, int row2, int col, int Flags, ref short compareResult) {
            if (this.m_CompareCellsDelegate != null) {
                this.m_CompareCellsDelegate(row1, row2, col, Flags, ref compareResult);
            }
        }
        
        /// <summary>
        /// confirm is ref. A handler can change it before the click-sort goes ahead. If no handler
        /// is assigned, the grid's initial value is used.
        /// </summary>
        public void BeforeClickSort(int col, ref bool confirm) {
            if (this.m_BeforeClickSortDelegate != null) {
                this.m_BeforeClickSortDelegate(col, ref confirm);
            }
        }
        
        public void AfterClickSort(int col) {
            if (this.m_AfterClickSortDelegate != null) {
                this.m_AfterClickSortDelegate(col);
            }
        }
        
        /// <summary>
        /// origValue is passed by value and editedValue by ref. Only a change to editedValue
        /// reaches the caller.
        /// </summary>
        public void FetchColumnData(int row, int col, object origValue, ref object editedValue) {
            if (this.m_FetchColumnDataDelegate != null) {
                this.m_FetchColumnDataDelegate(row, col, origValue, ref editedValue);
            }
        }
        
        /// <summary>
        /// All four scroll positions are inputs only, and nothing is returned to the grid.
        /// </summary>
        public void AfterScroll(int prevTopRow, int newTopRow, int prevFirstCol, int newFirstCol) {
            if (this.m_AfterScrollDelegate != null) {
                this.m_AfterScrollDelegate(prevTopRow, newTopRow, prevFirstCol, newFirstCol);
            }
        }
        
        public void DataSourceChanged() {
            if (this.m_DataSourceChangedDelegate != null) {
                this.m_DataSourceChangedDelegate();
            }
        }
        
        public void ValueItemError(int editChoice) {
            if (this.m_ValueItemErrorDelegate != null) {
                this.m_ValueItemErrorDelegate(editChoice);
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
        /// holdRows is passed by value. Any change the handler makes to the cell's style must go
        /// through the cellStyle object.
        /// </summary>
        public void FetchCellStyle(int row, int col, object holdRows, SGStyle cellStyle) {
            if (this.m_FetchCellStyleDelegate != null) {
                this.m_FetchCellStyleDelegate(row, col, holdRows, cellStyle);
            }
        }
        
        /// <summary>
        /// cancel is ref. If it is left as the grid passed it, including when no handler is
        /// assigned, the grid's own decision about the add stands.
        /// </summary>
        public void VirtualAddRow(SGRowBuffer rowData, ref bool cancel) {
            if (this.m_VirtualAddRowDelegate != null) {
                this.m_VirtualAddRowDelegate(rowData, ref cancel);
            }
        }
        
        /// <summary>
        /// bookmark is passed by value. Only cancel is returned to the grid.
        /// </summary>
        public void VirtualDeleteRow(int relRow, object bookmark, ref bool cancel) {
            if (this.m_VirtualDeleteRowDelegate != null) {
                this.m_VirtualDeleteRowDelegate(relRow, bookmark, ref cancel);
            }
        }
        
        /// <summary>
        /// This event has no ref parameters. The handler fills in or reads the row buffer object
        /// itself.
        /// </summary>
        public void VirtualReadData(SGRowBuffer rowData) {
            if (this.m_VirtualReadDataDelegate != null) {
                this.m_VirtualReadDataDelegate(rowData);
            }
        }
        
        /// <summary>
        /// cancel is ref. The buffer object is shared with the grid, and cancel is the only value
        /// copied back.
        /// </summary>
        public void VirtualWriteData(SGRowBuffer rowData, ref bool cancel) {
            if (this.m_VirtualWriteDataDelegate != null) {
                this.m_VirtualWriteDataDelegate(rowData, ref cancel);
            }
        }
        
        /// <summary>
        /// formattedText is ref and typed as object. A handler can return any value through it, and
        /// the grid decides how to use it.
        /// </summary>
        public void FormatText(int row, int col, sgCellKind kind, ref object formattedText) {
            if (this.m_FormatTextDelegate != null) {
                this.m_FormatTextDelegate(row, col, kind, ref formattedText);
            }
        }
        
        public void GroupByBoxHeaderClick(int col) {
            if (this.m_GroupByBoxHeaderClickDelegate != null) {
                this.m_GroupByBoxHeaderClickDelegate(col);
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
        /// keyCode and shiftState are ref. A handler can change the key that the grid goes on to
        /// process.
        /// </summary>
        public void KeyDown(ref short keyCode, ref short shiftState) {
            if (this.m_KeyDownDelegate != null) {
                this.m_KeyDownDelegate(ref keyCode, ref shiftState);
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
        /// keyCode and shiftState are returned to the grid after the handler runs, the same as in
        /// KeyDown.
        /// </summary>
        public void KeyUp(ref short keyCode, ref short shiftState) {
            if (this.m_KeyUpDelegate != null) {
                this.m_KeyUpDelegate(ref keyCode, ref shiftState);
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
        public void BeforeEdit(int row, int col, short keyAscii, ref bool cancel) {
            if (this.m_BeforeEditDelegate != null) {
                this.m_BeforeEditDelegate(row, col, keyAscii, ref cancel);
            }
        }
        
        public void AfterEdit(int row, int col) {
            if (this.m_AfterEditDelegate != null) {
                this.m_AfterEditDelegate(row, col);
            }
        }
        
        /// <summary>
        /// value is passed by value, so a handler cannot replace it. Setting cancel is the only way
        /// to reject the edit.
        /// </summary>
        public void ValidateEdit(int row, int col, object value, ref bool cancel) {
            if (this.m_ValidateEditDelegate != null) {
                this.m_ValidateEditDelegate(row, col, value, ref cancel);
            }
        }
        
        /// <summary>
        /// keycode and shift are ref. The row and col arguments are inputs only.
        /// </summary>
        public void KeyDownEdit(int row, int col, ref short keycode, ref short shift) {
            if (this.m_KeyDownEditDelegate != null) {
                this.m_KeyDownEditDelegate(row, col, ref keycode, ref shift);
            }
        }
        
        /// <summary>
        /// keyAscii is ref, so a handler can change the character typed into the cell being edited.
        /// </summary>
        public void KeyPressEdit(int row, int col, ref short keyAscii) {
            if (this.m_KeyPressEditDelegate != null) {
                this.m_KeyPressEditDelegate(row, col, ref keyAscii);
            }
        }
        
        /// <summary>
        /// keycode and shift are ref, the same as in KeyDownEdit.
        /// </summary>
        public void KeyUpEdit(int row, int col, ref short keycode, ref short shift) {
            if (this.m_KeyUpEditDelegate != null) {
                this.m_KeyUpEditDelegate(row, col, ref keycode, ref shift);
            }
        }
        
        public void Change() {
            if (this.m_ChangeDelegate != null) {
                this.m_ChangeDelegate();
            }
        }
        
        public void ColHeadClick(int col) {
            if (this.m_ColHeadClickDelegate != null) {
                this.m_ColHeadClickDelegate(col);
            }
        }
        
        public void RowHeadClick(int row) {
            if (this.m_RowHeadClickDelegate != null) {
                this.m_RowHeadClickDelegate(row);
            }
        }
        
        public void OnInit() {
            if (this.m_OnInitDelegate != null) {
                this.m_OnInitDelegate();
            }
        }
        
        /// <summary>
        /// cancel is ref. If no handler is assigned, it keeps the value the grid passed along with
        /// the error code.
        /// </summary>
        public void Error(int dataError, ref bool cancel) {
            if (this.m_ErrorDelegate != null) {
                this.m_ErrorDelegate(dataError, ref cancel);
            }
        }
        
        /// <summary>
        /// cancel is ref. Its value after the handler returns is what the grid sees for this
        /// update.
        /// </summary>
        public void BeforeUpdate(ref bool cancel) {
            if (this.m_BeforeUpdateDelegate != null) {
                this.m_BeforeUpdateDelegate(ref cancel);
            }
        }
        
        public void AfterUpdate() {
            if (this.m_AfterUpdateDelegate != null) {
                this.m_AfterUpdateDelegate();
            }
        }
        
        /// <summary>
        /// cancel is ref and is returned to the grid before the delete.
        /// </summary>
        public void BeforeDelete(ref bool cancel) {
            if (this.m_BeforeDeleteDelegate != null) {
                this.m_BeforeDeleteDelegate(ref cancel);
            }
        }
        
        public void AfterDelete() {
            if (this.m_AfterDeleteDelegate != null) {
                this.m_AfterDeleteDelegate();
            }
        }
        
        /// <summary>
        /// cancel is ref and is returned to the grid before the insert.
        /// </summary>
        public void BeforeInsert(ref bool cancel) {
            if (this.m_BeforeInsertDelegate != null) {
                this.m_BeforeInsertDelegate(ref cancel);
            }
        }
        
        public void AfterInsert() {
            if (this.m_AfterInsertDelegate != null) {
                this.m_AfterInsertDelegate();
            }
        }
        
        /// <summary>
        /// cancel is ref. row and col are inputs only.
        /// </summary>
        public void ButtonClick(int row, int col, ref bool cancel) {
            if (this.m_ButtonClickDelegate != null) {
                this.m_ButtonClickDelegate(row, col, ref cancel);
            }
        }
        
        /// <summary>
        /// Only cancel goes back to the grid. startCol and endCol are inputs only.
        /// </summary>
        public void ColMove(int startCol, int endCol, ref bool cancel) {
            if (this.m_ColMoveDelegate != null) {
                this.m_ColMoveDelegate(startCol, endCol, ref cancel);
            }
        }
        
        /// <summary>
        /// cancel is ref, so a handler can block the resize of this column.
        /// </summary>
        public void ColResize(int col, ref bool cancel) {
            if (this.m_ColResizeDelegate != null) {
                this.m_ColResizeDelegate(col, ref cancel);
            }
        }
        
        /// <summary>
        /// cancel is ref, so a handler can block hiding this column.
        /// </summary>
        public void ColHide(int col, ref bool cancel) {
            if (this.m_ColHideDelegate != null) {
                this.m_ColHideDelegate(col, ref cancel);
            }
        }
        
        /// <summary>
        /// Only cancel goes back to the grid. startRow and endRow are inputs only.
        /// </summary>
        public void RowMove(int startRow, int endRow, ref bool cancel) {
            if (this.m_RowMoveDelegate != null) {
                this.m_RowMoveDelegate(startRow, endRow, ref cancel);
            }
        }
        
        /// <summary>
        /// cancel is ref, so a handler can block the resize of this row.
        /// </summary>
        public void RowResize(int row, ref bool cancel) {
            if (this.m_RowResizeDelegate != null) {
                this.m_RowResizeDelegate(row, ref cancel);
            }
        }
        
        /// <summary>
        /// cancel is ref, so a handler can block hiding this row.
        /// </summary>
        public void RowHide(int row, ref bool cancel) {
            if (this.m_RowHideDelegate != null) {
                this.m_RowHideDelegate(row, ref cancel);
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
