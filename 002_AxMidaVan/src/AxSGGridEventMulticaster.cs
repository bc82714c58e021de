/*
 * Forwards every callback of the MidaVan.DIsgGridEvents interface to the AxSGGrid passed to the
 * constructor. Each method packs its arguments into a new event object and hands it to the
 * matching RaiseOn method on that grid, with the grid as sender. After that call returns, each ref
 * parameter is overwritten from the event object. A handler's changes to those fields therefore
 * reach the caller of the interface method. The grid reference is the only state, and the methods
 * can be called in any order.
 */
using System;
using System.Runtime.InteropServices;

namespace AxMidaVan
{
	/// <summary>
	/// ClassInterfaceType.None stops COM interop from generating a class interface. COM clients see
	/// this object only through the interfaces it implements, here DIsgGridEvents.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxSGGridEventMulticaster : MidaVan.DIsgGridEvents
	{
		/// <summary>
		/// Set once by the constructor and never changed. Every method raises its event on this
		/// grid and passes it as the sender.
		/// </summary>
		private AxSGGrid parent;
		/// <summary>
		/// The constructor does not check for null. With a null parent, each interface method
		/// throws a NullReferenceException when it reaches its RaiseOn call.
		/// </summary>
		public AxSGGridEventMulticaster(AxSGGrid parent)
		{
			this.parent = parent;
		}
		/// <summary>
		/// Only sortOrder, sortType, showFooter and cancel are copied back. Operation,
		/// groupOrColIndex and newIndex are inputs only. For example, if cancel comes in false and
		/// a handler sets e.cancel to true, the caller sees cancel as true.
		/// </summary>
		public virtual void BeforeGroupChange(MidaVan.sgGroupOperation operation, int groupOrColIndex, int newIndex, ref MidaVan.sgSortOrder sortOrder, ref MidaVan.sgSortType sortType, ref bool showFooter, ref bool cancel)
		{
			// The event object is built from the current ref values, so handlers start from
			// exactly what the caller passed.
			DIsgGridEvents_BeforeGroupChangeEvent e = new DIsgGridEvents_BeforeGroupChangeEvent(operation, groupOrColIndex, newIndex, sortOrder, sortType, showFooter, cancel);
			this.parent.RaiseOnBeforeGroupChange(this.parent, e);
			// The copy-back runs only after the raise returns. If a handler throws, none of the
			// ref parameters are written and the caller keeps its original values.
			sortOrder = e.sortOrder;
			sortType = e.sortType;
			showFooter = e.showFooter;
			cancel = e.cancel;
		}

		public virtual void AfterGroupChange(MidaVan.sgGroupOperation operation, int groupOrColIndex)
		{
			DIsgGridEvents_AfterGroupChangeEvent e = new DIsgGridEvents_AfterGroupChangeEvent(operation, groupOrColIndex);
			this.parent.RaiseOnAfterGroupChange(this.parent, e);
		}

		/// <summary>
		/// data1 and data2 go to the handlers only. Nothing is written back, so a handler can reach
		/// the caller only by changing the objects themselves.
		/// </summary>
		public virtual void PostMessageEvent(int messageID, Object data1, Object data2)
		{
			DIsgGridEvents_PostMessageEventEvent e = new DIsgGridEvents_PostMessageEventEvent(messageID, data1, data2);
			this.parent.RaiseOnPostMessageEvent(this.parent, e);
		}

		/// <summary>
		/// cancelPrint goes in with the caller's value and comes back with whatever e.cancelPrint
		/// holds after the handlers. If no handler touches it, the value is unchanged.
		/// </summary>
		public virtual void PrintStart(ref bool cancelPrint)
		{
			DIsgGridEvents_PrintStartEvent e = new DIsgGridEvents_PrintStartEvent(cancelPrint);
			this.parent.RaiseOnPrintStart(this.parent, e);
			cancelPrint = e.cancelPrint;
		}

		/// <summary>
		/// Events without data are raised with a new, empty EventArgs on each call.
		/// </summary>
		public virtual void PrintEnd()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnPrintEnd(this.parent, e);
		}

		/// <summary>
		/// pageNumber is an input only. Only cancelPrint is returned, so handlers cannot renumber
		/// the page.
		/// </summary>
		public virtual void PageStart(int pageNumber, ref bool cancelPrint)
		{
			DIsgGridEvents_PageStartEvent e = new DIsgGridEvents_PageStartEvent(pageNumber, cancelPrint);
			this.parent.RaiseOnPageStart(this.parent, e);
			cancelPrint = e.cancelPrint;
		}

		public virtual void PageEnd(int pageNumber)
		{
			DIsgGridEvents_PageEndEvent e = new DIsgGridEvents_PageEndEvent(pageNumber);
			this.parent.RaiseOnPageEnd(this.parent, e);
		}

		/// <summary>
		/// The button, shift and coordinates are inputs only, and nothing flows back. The same
		/// holds for MouseUpEdit, MouseDown, MouseMove and MouseUp.
		/// </summary>
		public virtual void MouseDownEdit(short button, short shift, int x, int y)
		{
			DIsgGridEvents_MouseDownEditEvent e = new DIsgGridEvents_MouseDownEditEvent(button, shift, x, y);
			this.parent.RaiseOnMouseDownEdit(this.parent, e);
		}

		public virtual void MouseUpEdit(short button, short shift, int x, int y)
		{
			DIsgGridEvents_MouseUpEditEvent e = new DIsgGridEvents_MouseUpEditEvent(button, shift, x, y);
			this.parent.RaiseOnMouseUpEdit(this.parent, e);
		}

		public virtual void MouseClickEdit()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnMouseClickEdit(this.parent, e);
		}

		public virtual void MouseDblClickEdit()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnMouseDblClickEdit(this.parent, e);
		}

		/// <summary>
		/// Only cancelMove is carried in and returned. The event object has no other field to copy
		/// back.
		/// </summary>
		public virtual void BeforeRowColChange(ref bool cancelMove)
		{
			DIsgGridEvents_BeforeRowColChangeEvent e = new DIsgGridEvents_BeforeRowColChangeEvent(cancelMove);
			this.parent.RaiseOnBeforeRowColChange(this.parent, e);
			cancelMove = e.cancelMove;
		}

		/// <summary>
		/// Both values are inputs only, and no result flows back to the caller.
		/// </summary>
		public virtual void RowColChange(int lastRowKey, int lastColIndex)
		{
			DIsgGridEvents_RowColChangeEvent e = new DIsgGridEvents_RowColChangeEvent(lastRowKey, lastColIndex);
			this.parent.RaiseOnRowColChange(this.parent, e);
		}

		/// <summary>
		/// cancelSelect is copied back after the handlers run, so setting e.cancelSelect changes
		/// what the caller receives.
		/// </summary>
		public virtual void SelChange(ref bool cancelSelect)
		{
			DIsgGridEvents_SelChangeEvent e = new DIsgGridEvents_SelChangeEvent(cancelSelect);
			this.parent.RaiseOnSelChange(this.parent, e);
			cancelSelect = e.cancelSelect;
		}

		/// <summary>
		/// width, height, scrollTipText and picture are written back. bar, rowColIndex and tipStyle
		/// are inputs only. tipStyle is handed to the handlers as the same object, so any change a
		/// handler makes must be made on that object.
		/// </summary>
		public virtual void FetchScrollTip(MidaVan.sgScrollTip bar, Object rowColIndex, ref float width, ref float height, ref string scrollTipText, ref Object picture, MidaVan.SGStyle tipStyle)
		{
			DIsgGridEvents_FetchScrollTipEvent e = new DIsgGridEvents_FetchScrollTipEvent(bar, rowColIndex, width, height, scrollTipText, picture, tipStyle);
			this.parent.RaiseOnFetchScrollTip(this.parent, e);
			width = e.width;
			height = e.height;
			scrollTipText = e.scrollTipText;
			picture = e.picture;
		}

		/// <summary>
		/// The pattern matches FetchScrollTip. The four size, text and picture values return, while
		/// rowKey, colIndex, cellKind and tipStyle do not.
		/// </summary>
		public virtual void FetchCellTip(int rowKey, int colIndex, MidaVan.sgCellKind cellKind, ref float width, ref float height, ref string cellTipText, ref Object picture, MidaVan.SGStyle tipStyle)
		{
			DIsgGridEvents_FetchCellTipEvent e = new DIsgGridEvents_FetchCellTipEvent(rowKey, colIndex, cellKind, width, height, cellTipText, picture, tipStyle);
			this.parent.RaiseOnFetchCellTip(this.parent, e);
			width = e.width;
			height = e.height;
			cellTipText = e.cellTipText;
			picture = e.picture;
		}

		/// <summary>
		/// No parameter is ref, so the headerStyle object given to the handlers is the only channel
		/// for any result.
		/// </summary>
		public virtual void FetchGroupHeaderStyle(short groupIndex, int rowKey, MidaVan.SGStyle headerStyle)
		{
			DIsgGridEvents_FetchGroupHeaderStyleEvent e = new DIsgGridEvents_FetchGroupHeaderStyleEvent(groupIndex, rowKey, headerStyle);
			this.parent.RaiseOnFetchGroupHeaderStyle(this.parent, e);
		}

		/// <summary>
		/// text, pictureExpanded and pictureCollapsed are all copied back. For example, if text
		/// comes in empty and a handler sets e.text to "Total", the caller receives "Total".
		/// </summary>
		public virtual void FetchGroupHeaderData(short groupIndex, int rowKey, ref string text, ref Object pictureExpanded, ref Object pictureCollapsed)
		{
			DIsgGridEvents_FetchGroupHeaderDataEvent e = new DIsgGridEvents_FetchGroupHeaderDataEvent(groupIndex, rowKey, text, pictureExpanded, pictureCollapsed);
			this.parent.RaiseOnFetchGroupHeaderData(this.parent, e);
			text = e.text;
			pictureExpanded = e.pictureExpanded;
			pictureCollapsed = e.pictureCollapsed;
		}

		/// <summary>
		/// Like FetchGroupHeaderStyle, this has no ref parameter. Any effect must go through the
		/// footerStyle object.
		/// </summary>
		public virtual void FetchGroupFooterStyle(short groupIndex, int rowKey, MidaVan.SGStyle footerStyle)
		{
			DIsgGridEvents_FetchGroupFooterStyleEvent e = new DIsgGridEvents_FetchGroupFooterStyleEvent(groupIndex, rowKey, footerStyle);
			this.parent.RaiseOnFetchGroupFooterStyle(this.parent, e);
		}

		/// <summary>
		/// Only text returns to the caller. groupIndex and rowKey identify the footer and are
		/// inputs only.
		/// </summary>
		public virtual void FetchGroupFooterText(short groupIndex, int rowKey, ref string text)
		{
			DIsgGridEvents_FetchGroupFooterTextEvent e = new DIsgGridEvents_FetchGroupFooterTextEvent(groupIndex, rowKey, text);
			this.parent.RaiseOnFetchGroupFooterText(this.parent, e);
			text = e.text;
		}

		/// <summary>
		/// groupIndex and rowKey are inputs only, and nothing is returned. AfterGroupCollapse
		/// follows the same pattern.
		/// </summary>
		public virtual void AfterGroupExpand(short groupIndex, int rowKey)
		{
			DIsgGridEvents_AfterGroupExpandEvent e = new DIsgGridEvents_AfterGroupExpandEvent(groupIndex, rowKey);
			this.parent.RaiseOnAfterGroupExpand(this.parent, e);
		}

		public virtual void AfterGroupCollapse(short groupIndex, int rowKey)
		{
			DIsgGridEvents_AfterGroupCollapseEvent e = new DIsgGridEvents_AfterGroupCollapseEvent(groupIndex, rowKey);
			this.parent.RaiseOnAfterGroupCollapse(this.parent, e);
		}

		/// <summary>
		/// result is an Int16 that goes in with the caller's value and returns with e.result. For
		/// example, if it comes in as 0 and a handler stores 1, the caller receives 1. If no
		/// handler writes it, the caller gets its own value back unchanged.
		/// </summary>
		public virtual void CompareCells(int rowKey1, int colIndex1, int rowKey2, int colIndex2, ref System.Int16 result)
		{
			DIsgGridEvents_CompareCellsEvent e = new DIsgGridEvents_CompareCellsEvent(rowKey1, colIndex1, rowKey2, colIndex2, result);
			this.parent.RaiseOnCompareCells(this.parent, e);
			result = e.result;
		}

		/// <summary>
		/// cancelSort is returned after the handlers run. colIndex is an input only.
		/// </summary>
		public virtual void BeforeClickSort(int colIndex, ref bool cancelSort)
		{
			DIsgGridEvents_BeforeClickSortEvent e = new DIsgGridEvents_BeforeClickSortEvent(colIndex, cancelSort);
			this.parent.RaiseOnBeforeClickSort(this.parent, e);
			cancelSort = e.cancelSort;
		}

		public virtual void AfterClickSort(int colIndex)
		{
			DIsgGridEvents_AfterClickSortEvent e = new DIsgGridEvents_AfterClickSortEvent(colIndex);
			this.parent.RaiseOnAfterClickSort(this.parent, e);
		}

		/// <summary>
		/// value is the only result. rowKey, colIndex and rowBookmark are inputs only.
		/// </summary>
		public virtual void FetchColumnData(int rowKey, int colIndex, Object rowBookmark, ref Object value)
		{
			DIsgGridEvents_FetchColumnDataEvent e = new DIsgGridEvents_FetchColumnDataEvent(rowKey, colIndex, rowBookmark, value);
			this.parent.RaiseOnFetchColumnData(this.parent, e);
			value = e.value;
		}

		public virtual void AfterScroll(int oldTopRow, int oldLeftCol, int newTopRow, int newLeftCol)
		{
			DIsgGridEvents_AfterScrollEvent e = new DIsgGridEvents_AfterScrollEvent(oldTopRow, oldLeftCol, newTopRow, newLeftCol);
			this.parent.RaiseOnAfterScroll(this.parent, e);
		}

		/// <summary>
		/// This carries no data. A new EventArgs is created for each call.
		/// </summary>
		public virtual void DataSourceChanged()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnDataSourceChanged(this.parent, e);
		}

		public virtual void ValueItemError(int colIndex)
		{
			DIsgGridEvents_ValueItemErrorEvent e = new DIsgGridEvents_ValueItemErrorEvent(colIndex);
			this.parent.RaiseOnValueItemError(this.parent, e);
		}

		/// <summary>
		/// Handlers can change allowedEffects through e.allowedEffects. The data object itself is
		/// passed in unchanged.
		/// </summary>
		public virtual void OLEStartDrag(MidaVan.SGDataObject data, ref int allowedEffects)
		{
			DIsgGridEvents_OLEStartDragEvent e = new DIsgGridEvents_OLEStartDragEvent(data, allowedEffects);
			this.parent.RaiseOnOLEStartDrag(this.parent, e);
			allowedEffects = e.allowedEffects;
		}

		/// <summary>
		/// Both effect and defaultCursors are copied back, in that order, after the handlers
		/// return.
		/// </summary>
		public virtual void OLEGiveFeedback(ref int effect, ref bool defaultCursors)
		{
			DIsgGridEvents_OLEGiveFeedbackEvent e = new DIsgGridEvents_OLEGiveFeedbackEvent(effect, defaultCursors);
			this.parent.RaiseOnOLEGiveFeedback(this.parent, e);
			effect = e.effect;
			defaultCursors = e.defaultCursors;
		}

		/// <summary>
		/// dataFormat comes back from e.dataFormat. The data object is an input only.
		/// </summary>
		public virtual void OLESetData(MidaVan.SGDataObject data, ref Int16 dataFormat)
		{
			DIsgGridEvents_OLESetDataEvent e = new DIsgGridEvents_OLESetDataEvent(data, dataFormat);
			this.parent.RaiseOnOLESetData(this.parent, e);
			dataFormat = e.dataFormat;
		}

		/// <summary>
		/// effect is the only value and it is copied back, so a handler can change the effect the
		/// caller sees.
		/// </summary>
		public virtual void OLECompleteDrag(ref int effect)
		{
			DIsgGridEvents_OLECompleteDragEvent e = new DIsgGridEvents_OLECompleteDragEvent(effect);
			this.parent.RaiseOnOLECompleteDrag(this.parent, e);
			effect = e.effect;
		}

		/// <summary>
		/// effect and state are returned. data, button, shift, x and y are inputs only.
		/// </summary>
		public virtual void OLEDragOver(MidaVan.SGDataObject data, ref int effect, short button, short shift, float x, float y, ref Int16 state)
		{
			DIsgGridEvents_OLEDragOverEvent e = new DIsgGridEvents_OLEDragOverEvent(data, effect, button, shift, x, y, state);
			this.parent.RaiseOnOLEDragOver(this.parent, e);
			effect = e.effect;
			state = e.state;
		}

		/// <summary>
		/// This matches OLEDragOver except that there is no state parameter. Only effect is copied
		/// back.
		/// </summary>
		public virtual void OLEDragDrop(MidaVan.SGDataObject data, ref int effect, short button, short shift, float x, float y)
		{
			DIsgGridEvents_OLEDragDropEvent e = new DIsgGridEvents_OLEDragDropEvent(data, effect, button, shift, x, y);
			this.parent.RaiseOnOLEDragDrop(this.parent, e);
			effect = e.effect;
		}

		public virtual void DropDownOpen()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnDropDownOpen(this.parent, e);
		}

		/// <summary>
		/// No ref parameters. cellValue is an input, and cellStyle is passed through as the object
		/// to act on.
		/// </summary>
		public virtual void FetchCellStyle(int rowKey, int colIndex, Object cellValue, MidaVan.SGStyle cellStyle)
		{
			DIsgGridEvents_FetchCellStyleEvent e = new DIsgGridEvents_FetchCellStyleEvent(rowKey, colIndex, cellValue, cellStyle);
			this.parent.RaiseOnFetchCellStyle(this.parent, e);
		}

		/// <summary>
		/// Only cancel is copied back. rowBuffer is handed to the handlers as the same object.
		/// </summary>
		public virtual void VirtualAddRow(MidaVan.SGRowBuffer rowBuffer, ref bool cancel)
		{
			DIsgGridEvents_VirtualAddRowEvent e = new DIsgGridEvents_VirtualAddRowEvent(rowBuffer, cancel);
			this.parent.RaiseOnVirtualAddRow(this.parent, e);
			cancel = e.cancel;
		}

		/// <summary>
		/// rowIndex and rowBookmark are inputs only. cancel returns the handlers' value.
		/// </summary>
		public virtual void VirtualDeleteRow(int rowIndex, Object rowBookmark, ref bool cancel)
		{
			DIsgGridEvents_VirtualDeleteRowEvent e = new DIsgGridEvents_VirtualDeleteRowEvent(rowIndex, rowBookmark, cancel);
			this.parent.RaiseOnVirtualDeleteRow(this.parent, e);
			cancel = e.cancel;
		}

		/// <summary>
		/// Nothing is copied back. Handlers can pass results only through the rowBuffer object.
		/// </summary>
		public virtual void VirtualReadData(MidaVan.SGRowBuffer rowBuffer)
		{
			DIsgGridEvents_VirtualReadDataEvent e = new DIsgGridEvents_VirtualReadDataEvent(rowBuffer);
			this.parent.RaiseOnVirtualReadData(this.parent, e);
		}

		/// <summary>
		/// This works like VirtualAddRow: the rowBuffer is passed through and cancel is returned.
		/// </summary>
		public virtual void VirtualWriteData(MidaVan.SGRowBuffer rowBuffer, ref bool cancel)
		{
			DIsgGridEvents_VirtualWriteDataEvent e = new DIsgGridEvents_VirtualWriteDataEvent(rowBuffer, cancel);
			this.parent.RaiseOnVirtualWriteData(this.parent, e);
			cancel = e.cancel;
		}

		/// <summary>
		/// value is written back from e.value, so a handler's replacement is what the caller
		/// receives. rowKey, colIndex and cellKind are inputs only.
		/// </summary>
		public virtual void FormatText(int rowKey, int colIndex, MidaVan.sgCellKind cellKind, ref Object value)
		{
			DIsgGridEvents_FormatTextEvent e = new DIsgGridEvents_FormatTextEvent(rowKey, colIndex, cellKind, value);
			this.parent.RaiseOnFormatText(this.parent, e);
			value = e.value;
		}

		/// <summary>
		/// groupIndex is an int here, while the other group events use short.
		/// </summary>
		public virtual void GroupByBoxHeaderClick(int groupIndex)
		{
			DIsgGridEvents_GroupByBoxHeaderClickEvent e = new DIsgGridEvents_GroupByBoxHeaderClickEvent(groupIndex);
			this.parent.RaiseOnGroupByBoxHeaderClick(this.parent, e);
		}

		/// <summary>
		/// This raises through RaiseOnClickEvent, not RaiseOnClick. DblClick uses RaiseOnDblClick
		/// without the suffix.
		/// </summary>
		public virtual void Click()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnClickEvent(this.parent, e);
		}

		public virtual void DblClick()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnDblClick(this.parent, e);
		}

		/// <summary>
		/// keyCode and shift are both copied back. For example, if a handler sets e.keyCode to 0,
		/// the caller receives 0 in place of the original key.
		/// </summary>
		public virtual void KeyDown(ref Int16 keyCode, ref Int16 shift)
		{
			DIsgGridEvents_KeyDownEvent e = new DIsgGridEvents_KeyDownEvent(keyCode, shift);
			this.parent.RaiseOnKeyDownEvent(this.parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}

		/// <summary>
		/// keyASCII is returned from e.keyASCII, so a handler can replace or clear the character
		/// the caller sees.
		/// </summary>
		public virtual void KeyPress(ref short keyASCII)
		{
			DIsgGridEvents_KeyPressEvent e = new DIsgGridEvents_KeyPressEvent(keyASCII);
			this.parent.RaiseOnKeyPressEvent(this.parent, e);
			keyASCII = e.keyASCII;
		}

		/// <summary>
		/// This matches KeyDown: both keyCode and shift return the handlers' values.
		/// </summary>
		public virtual void KeyUp(ref Int16 keyCode, ref Int16 shift)
		{
			DIsgGridEvents_KeyUpEvent e = new DIsgGridEvents_KeyUpEvent(keyCode, shift);
			this.parent.RaiseOnKeyUpEvent(this.parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}

		/// <summary>
		/// The Raise methods for MouseDown, MouseMove and MouseUp carry an Event suffix, unlike the
		/// edit-mode mouse methods.
		/// </summary>
		public virtual void MouseDown(short button, short shift, int x, int y)
		{
			DIsgGridEvents_MouseDownEvent e = new DIsgGridEvents_MouseDownEvent(button, shift, x, y);
			this.parent.RaiseOnMouseDownEvent(this.parent, e);
		}

		public virtual void MouseMove(short button, short shift, int x, int y)
		{
			DIsgGridEvents_MouseMoveEvent e = new DIsgGridEvents_MouseMoveEvent(button, shift, x, y);
			this.parent.RaiseOnMouseMoveEvent(this.parent, e);
		}

		public virtual void MouseUp(short button, short shift, int x, int y)
		{
			DIsgGridEvents_MouseUpEvent e = new DIsgGridEvents_MouseUpEvent(button, shift, x, y);
			this.parent.RaiseOnMouseUpEvent(this.parent, e);
		}

		/// <summary>
		/// keyASCII is an input only here, unlike in KeyPress. Only cancel flows back.
		/// </summary>
		public virtual void BeforeEdit(int rowKey, int colIndex, short keyASCII, ref bool cancel)
		{
			DIsgGridEvents_BeforeEditEvent e = new DIsgGridEvents_BeforeEditEvent(rowKey, colIndex, keyASCII, cancel);
			this.parent.RaiseOnBeforeEdit(this.parent, e);
			cancel = e.cancel;
		}

		public virtual void AfterEdit(int rowKey, int colIndex)
		{
			DIsgGridEvents_AfterEditEvent e = new DIsgGridEvents_AfterEditEvent(rowKey, colIndex);
			this.parent.RaiseOnAfterEdit(this.parent, e);
		}

		/// <summary>
		/// oldValue is an input only. Only cancel is copied back after the handlers run.
		/// </summary>
		public virtual void ValidateEdit(int rowKey, int colIndex, object oldValue, ref bool cancel)
		{
			DIsgGridEvents_ValidateEditEvent e = new DIsgGridEvents_ValidateEditEvent(rowKey, colIndex, oldValue, cancel);
			this.parent.RaiseOnValidateEdit(this.parent, e);
			cancel = e.cancel;
		}

		/// <summary>
		/// rowKey and colIndex are inputs only. keyCode and shift are copied back, as in KeyDown.
		/// </summary>
		public virtual void KeyDownEdit(int rowKey, int colIndex, ref short keyCode, ref short shift)
		{
			DIsgGridEvents_KeyDownEditEvent e = new DIsgGridEvents_KeyDownEditEvent(rowKey, colIndex, keyCode, shift);
			this.parent.RaiseOnKeyDownEdit(this.parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}

		/// <summary>
		/// Only keyASCII returns to the caller. rowKey and colIndex are inputs only.
		/// </summary>
		public virtual void KeyPressEdit(int rowKey, int colIndex, ref short keyASCII)
		{
			DIsgGridEvents_KeyPressEditEvent e = new DIsgGridEvents_KeyPressEditEvent(rowKey, colIndex, keyASCII);
			this.parent.RaiseOnKeyPressEdit(this.parent, e);
			keyASCII = e.keyASCII;
		}

		/// <summary>
		/// keyCode and shift return the handlers' values, as in KeyDownEdit.
		/// </summary>
		public virtual void KeyUpEdit(int rowKey, int colIndex, ref short keyCode, ref short shift)
		{
			DIsgGridEvents_KeyUpEditEvent e = new DIsgGridEvents_KeyUpEditEvent(rowKey, colIndex, keyCode, shift);
			this.parent.RaiseOnKeyUpEdit(this.parent, e);
			keyCode = e.keyCode;
			shift = e.shift;
		}

		/// <summary>
		/// This carries no data. A new EventArgs is created for each call.
		/// </summary>
		public virtual void Change()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnChange(this.parent, e);
		}

		public virtual void ColHeadClick(int colIndex)
		{
			DIsgGridEvents_ColHeadClickEvent e = new DIsgGridEvents_ColHeadClickEvent(colIndex);
			this.parent.RaiseOnColHeadClick(this.parent, e);
		}

		public virtual void RowHeadClick(int rowKey)
		{
			DIsgGridEvents_RowHeadClickEvent e = new DIsgGridEvents_RowHeadClickEvent(rowKey);
			this.parent.RaiseOnRowHeadClick(this.parent, e);
		}

		/// <summary>
		/// The interface method is already called OnInit, so the raise method is RaiseOnOnInit.
		/// </summary>
		public virtual void OnInit()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnOnInit(this.parent, e);
		}

		/// <summary>
		/// errorCode is an input only. showMessage returns whatever e.showMessage holds after the
		/// handlers.
		/// </summary>
		public virtual void Error(int errorCode, ref bool showMessage)
		{
			DIsgGridEvents_ErrorEvent e = new DIsgGridEvents_ErrorEvent(errorCode, showMessage);
			this.parent.RaiseOnError(this.parent, e);
			showMessage = e.showMessage;
		}

		/// <summary>
		/// Only cancelUpdate is carried in and copied back.
		/// </summary>
		public virtual void BeforeUpdate(ref bool cancelUpdate)
		{
			DIsgGridEvents_BeforeUpdateEvent e = new DIsgGridEvents_BeforeUpdateEvent(cancelUpdate);
			this.parent.RaiseOnBeforeUpdate(this.parent, e);
			cancelUpdate = e.cancelUpdate;
		}

		public virtual void AfterUpdate()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnAfterUpdate(this.parent, e);
		}

		/// <summary>
		/// Only cancelDelete is carried in and copied back.
		/// </summary>
		public virtual void BeforeDelete(ref bool cancelDelete)
		{
			DIsgGridEvents_BeforeDeleteEvent e = new DIsgGridEvents_BeforeDeleteEvent(cancelDelete);
			this.parent.RaiseOnBeforeDelete(this.parent, e);
			cancelDelete = e.cancelDelete;
		}

		public virtual void AfterDelete()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnAfterDelete(this.parent, e);
		}

		/// <summary>
		/// Only cancelInsert is carried in and copied back.
		/// </summary>
		public virtual void BeforeInsert(ref bool cancelInsert)
		{
			DIsgGridEvents_BeforeInsertEvent e = new DIsgGridEvents_BeforeInsertEvent(cancelInsert);
			this.parent.RaiseOnBeforeInsert(this.parent, e);
			cancelInsert = e.cancelInsert;
		}

		public virtual void AfterInsert()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnAfterInsert(this.parent, e);
		}

		/// <summary>
		/// rowKey and colIndex are inputs only. cancel returns the handlers' value.
		/// </summary>
		public virtual void ButtonClick(int rowKey, int colIndex, ref bool cancel)
		{
			DIsgGridEvents_ButtonClickEvent e = new DIsgGridEvents_ButtonClickEvent(rowKey, colIndex, cancel);
			this.parent.RaiseOnButtonClick(this.parent, e);
			cancel = e.cancel;
		}

		/// <summary>
		/// colIndex and newPosition are inputs only. Only cancelMove returns.
		/// </summary>
		public virtual void ColMove(int colIndex, int newPosition, ref bool cancelMove)
		{
			DIsgGridEvents_ColMoveEvent e = new DIsgGridEvents_ColMoveEvent(colIndex, newPosition, cancelMove);
			this.parent.RaiseOnColMove(this.parent, e);
			cancelMove = e.cancelMove;
		}

		/// <summary>
		/// Only cancelResize flows back. colIndex is an input only.
		/// </summary>
		public virtual void ColResize(int colIndex, ref bool cancelResize)
		{
			DIsgGridEvents_ColResizeEvent e = new DIsgGridEvents_ColResizeEvent(colIndex, cancelResize);
			this.parent.RaiseOnColResize(this.parent, e);
			cancelResize = e.cancelResize;
		}

		/// <summary>
		/// Only cancelHide flows back. colIndex is an input only.
		/// </summary>
		public virtual void ColHide(int colIndex, ref bool cancelHide)
		{
			DIsgGridEvents_ColHideEvent e = new DIsgGridEvents_ColHideEvent(colIndex, cancelHide);
			this.parent.RaiseOnColHide(this.parent, e);
			cancelHide = e.cancelHide;
		}

		/// <summary>
		/// This mirrors ColMove with a rowKey in place of a column index. Only cancelMove returns.
		/// </summary>
		public virtual void RowMove(int rowKey, int newPosition, ref bool cancelMove)
		{
			DIsgGridEvents_RowMoveEvent e = new DIsgGridEvents_RowMoveEvent(rowKey, newPosition, cancelMove);
			this.parent.RaiseOnRowMove(this.parent, e);
			cancelMove = e.cancelMove;
		}

		/// <summary>
		/// Only cancelResize flows back. rowKey is an input only.
		/// </summary>
		public virtual void RowResize(int rowKey, ref bool cancelResize)
		{
			DIsgGridEvents_RowResizeEvent e = new DIsgGridEvents_RowResizeEvent(rowKey, cancelResize);
			this.parent.RaiseOnRowResize(this.parent, e);
			cancelResize = e.cancelResize;
		}

		/// <summary>
		/// Only cancelHide flows back. rowKey is an input only.
		/// </summary>
		public virtual void RowHide(int rowKey, ref bool cancelHide)
		{
			DIsgGridEvents_RowHideEvent e = new DIsgGridEvents_RowHideEvent(rowKey, cancelHide);
			this.parent.RaiseOnRowHide(this.parent, e);
			cancelHide = e.cancelHide;
		}
	}
}
