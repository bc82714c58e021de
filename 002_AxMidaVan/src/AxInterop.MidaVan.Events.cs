/*
 * Extends the AxSGGrid host with internal Raise methods that pass a sender and an argument object
 * on to the matching public event, and defines the plain argument classes that carry each event's
 * values. Each Raise method tests its event for subscribers and does nothing when none are
 * attached; otherwise it invokes the delegate with the same sender and argument instance it was
 * given, so every handler shares one object. The argument classes are reference types whose
 * public, writable fields are set only by their constructors, so a handler's change stays visible
 * to any code still holding the instance. OnInPlaceActive runs base activation first and then
 * gives ocx the stored axDataSource when one is set.
 */
namespace AxMidaVan
{
    using System;
    using System.Windows.Forms;
    
    
    /// <summary>
    ///Represents the MidaVan ActiveX control container for use in a Windows Form.
    ///</summary>
    public partial class AxSGGrid : AxHostStandIn.AxHost
    {

        /// <summary>
        /// Passes sender and e unchanged to every OLEDragDrop subscriber. With no subscriber the
        /// method returns and e is left exactly as its constructor built it, so effect keeps its
        /// original value.
        /// </summary>
        internal void RaiseOnOLEDragDrop(object sender, DIsgGridEvents_OLEDragDropEvent e) {
            // The null test is needed because invoking an event field that has no subscribers
            // would throw NullReferenceException; every Raise method below uses the same guard.
            if ((this.OLEDragDrop != null)) {
                this.OLEDragDrop(sender, e);
            }
        }

        /// <summary>
        /// DropDownOpen uses plain EventArgs, so handlers get nothing beyond sender and cannot pass
        /// a value back through the argument.
        /// </summary>
        internal void RaiseOnDropDownOpen(object sender, EventArgs e) {
            if ((this.DropDownOpen != null)) {
                this.DropDownOpen(sender, e);
            }
        }
        
        /// <summary>
        /// Handlers run in subscription order on one shared instance. If the first reassigns
        /// cellStyle, the second and the caller holding e both see the new reference.
        /// </summary>
        internal void RaiseOnFetchCellStyle(object sender, DIsgGridEvents_FetchCellStyleEvent e) {
            if ((this.FetchCellStyle != null)) {
                this.FetchCellStyle(sender, e);
            }
        }
        
        /// <summary>
        /// A handler may set e.cancel. Because all handlers share e, the last write wins: if one
        /// handler sets true and a later one sets false, false remains.
        /// </summary>
        internal void RaiseOnVirtualAddRow(object sender, DIsgGridEvents_VirtualAddRowEvent e) {
            if ((this.VirtualAddRow != null)) {
                this.VirtualAddRow(sender, e);
            }
        }
        
        /// <summary>
        /// rowIndex, rowBookmark and cancel reach handlers as constructed. Only cancel is a flag
        /// meant to be written, and any handler can change it for the handlers after it.
        /// </summary>
        internal void RaiseOnVirtualDeleteRow(object sender, DIsgGridEvents_VirtualDeleteRowEvent e) {
            if ((this.VirtualDeleteRow != null)) {
                this.VirtualDeleteRow(sender, e);
            }
        }
        
        /// <summary>
        /// The argument holds only rowBuffer, so handlers act through that object. This method
        /// returns nothing and does not inspect the buffer afterwards.
        /// </summary>
        internal void RaiseOnVirtualReadData(object sender, DIsgGridEvents_VirtualReadDataEvent e) {
            if ((this.VirtualReadData != null)) {
                this.VirtualReadData(sender, e);
            }
        }
        
        /// <summary>
        /// Like VirtualAddRow, this carries a rowBuffer plus a cancel flag that any handler may set
        /// on the shared instance.
        /// </summary>
        internal void RaiseOnVirtualWriteData(object sender, DIsgGridEvents_VirtualWriteDataEvent e) {
            if ((this.VirtualWriteData != null)) {
                this.VirtualWriteData(sender, e);
            }
        }
        
        /// <summary>
        /// A handler can reassign e.value; later handlers and the caller then see the reassigned
        /// object rather than the one passed to the constructor.
        /// </summary>
        internal void RaiseOnFormatText(object sender, DIsgGridEvents_FormatTextEvent e) {
            if ((this.FormatText != null)) {
                this.FormatText(sender, e);
            }
        }
        
        /// <summary>
        /// Only a group index travels with this event; the value is not range-checked here, so
        /// handlers get whatever int the caller supplied.
        /// </summary>
        internal void RaiseOnGroupByBoxHeaderClick(object sender, DIsgGridEvents_GroupByBoxHeaderClickEvent e) {
            if ((this.GroupByBoxHeaderClick != null)) {
                this.GroupByBoxHeaderClick(sender, e);
            }
        }
        
        /// <summary>
        /// The event raised is the ClickEvent member, named with an Event suffix, and it carries
        /// plain System.EventArgs.
        /// </summary>
        internal void RaiseOnClickEvent(object sender, System.EventArgs e) {
            if ((this.ClickEvent != null)) {
                this.ClickEvent(sender, e);
            }
        }
        
        /// <summary>
        /// A double click carries no coordinates or key state, only sender and the EventArgs
        /// instance.
        /// </summary>
        internal void RaiseOnDblClick(object sender, System.EventArgs e) {
            if ((this.DblClick != null)) {
                this.DblClick(sender, e);
            }
        }
        
        /// <summary>
        /// keyCode and shift stay as the control's short codes; nothing here converts them to
        /// Windows Forms key types.
        /// </summary>
        internal void RaiseOnKeyDownEvent(object sender, DIsgGridEvents_KeyDownEvent e) {
            if ((this.KeyDownEvent != null)) {
                this.KeyDownEvent(sender, e);
            }
        }
        
        /// <summary>
        /// keyASCII is a short. A handler may overwrite it, and the changed value stays on the
        /// shared instance.
        /// </summary>
        internal void RaiseOnKeyPressEvent(object sender, DIsgGridEvents_KeyPressEvent e) {
            if ((this.KeyPressEvent != null)) {
                this.KeyPressEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Mirrors RaiseOnKeyDownEvent, with the same keyCode and shift pair on a separate argument
        /// type.
        /// </summary>
        internal void RaiseOnKeyUpEvent(object sender, DIsgGridEvents_KeyUpEvent e) {
            if ((this.KeyUpEvent != null)) {
                this.KeyUpEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Button, shift and the int x and y point are passed through without conversion or bounds
        /// checks.
        /// </summary>
        internal void RaiseOnMouseDownEvent(object sender, DIsgGridEvents_MouseDownEvent e) {
            if ((this.MouseDownEvent != null)) {
                this.MouseDownEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Raised for pointer movement with the same four fields as the mouse down and up
        /// arguments.
        /// </summary>
        internal void RaiseOnMouseMoveEvent(object sender, DIsgGridEvents_MouseMoveEvent e) {
            if ((this.MouseMoveEvent != null)) {
                this.MouseMoveEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Completes the mouse down, move and up set; all three argument types share the same field
        /// layout.
        /// </summary>
        internal void RaiseOnMouseUpEvent(object sender, DIsgGridEvents_MouseUpEvent e) {
            if ((this.MouseUpEvent != null)) {
                this.MouseUpEvent(sender, e);
            }
        }
        
        /// <summary>
        /// The argument carries the target cell, the key that started the edit and a cancel flag
        /// that handlers may set.
        /// </summary>
        internal void RaiseOnBeforeEdit(object sender, DIsgGridEvents_BeforeEditEvent e) {
            if ((this.BeforeEdit != null)) {
                this.BeforeEdit(sender, e);
            }
        }
        
        /// <summary>
        /// Only the cell position is reported; there is no flag to set.
        /// </summary>
        internal void RaiseOnAfterEdit(object sender, DIsgGridEvents_AfterEditEvent e) {
            if ((this.AfterEdit != null)) {
                this.AfterEdit(sender, e);
            }
        }
        
        /// <summary>
        /// oldValue gives handlers the value before the edit, and setting cancel records that the
        /// edit was rejected on the shared instance.
        /// </summary>
        internal void RaiseOnValidateEdit(object sender, DIsgGridEvents_ValidateEditEvent e) {
            if ((this.ValidateEdit != null)) {
                this.ValidateEdit(sender, e);
            }
        }
        
        /// <summary>
        /// Key events raised while a cell is being edited also carry the cell's rowKey and
        /// colIndex, unlike the plain key events above.
        /// </summary>
        internal void RaiseOnKeyDownEdit(object sender, DIsgGridEvents_KeyDownEditEvent e) {
            if ((this.KeyDownEdit != null)) {
                this.KeyDownEdit(sender, e);
            }
        }
        
        /// <summary>
        /// keyASCII on this argument can be reassigned by a handler, just as on the plain KeyPress
        /// argument.
        /// </summary>
        internal void RaiseOnKeyPressEdit(object sender, DIsgGridEvents_KeyPressEditEvent e) {
            if ((this.KeyPressEdit != null)) {
                this.KeyPressEdit(sender, e);
            }
        }
        
        /// <summary>
        /// Same shape as the KeyDownEdit argument: cell position plus keyCode and shift.
        /// </summary>
        internal void RaiseOnKeyUpEdit(object sender, DIsgGridEvents_KeyUpEditEvent e) {
            if ((this.KeyUpEdit != null)) {
                this.KeyUpEdit(sender, e);
            }
        }
        
        /// <summary>
        /// Change carries plain EventArgs, so a handler must query the control itself for details.
        /// </summary>
        internal void RaiseOnChange(object sender, System.EventArgs e) {
            if ((this.Change != null)) {
                this.Change(sender, e);
            }
        }
        
        /// <summary>
        /// Reports the clicked column's colIndex only.
        /// </summary>
        internal void RaiseOnColHeadClick(object sender, DIsgGridEvents_ColHeadClickEvent e) {
            if ((this.ColHeadClick != null)) {
                this.ColHeadClick(sender, e);
            }
        }
        
        /// <summary>
        /// Reports the clicked row by rowKey, the same key type the cell events use.
        /// </summary>
        internal void RaiseOnRowHeadClick(object sender, DIsgGridEvents_RowHeadClickEvent e) {
            if ((this.RowHeadClick != null)) {
                this.RowHeadClick(sender, e);
            }
        }
        
        /// <summary>
        /// The doubled name comes from the Raise prefix joined to the event name OnInit; it raises
        /// the OnInit event and does not override a base method.
        /// </summary>
        internal void RaiseOnOnInit(object sender, System.EventArgs e) {
            if ((this.OnInit != null)) {
                this.OnInit(sender, e);
            }
        }
        
        /// <summary>
        /// errorCode is passed through as given. showMessage is writable, so a handler can change
        /// it on the shared instance.
        /// </summary>
        internal void RaiseOnError(object sender, DIsgGridEvents_ErrorEvent e) {
            if ((this.Error != null)) {
                this.Error(sender, e);
            }
        }
        
        /// <summary>
        /// The only field is cancelUpdate, which any handler may set before the method returns.
        /// </summary>
        internal void RaiseOnBeforeUpdate(object sender, DIsgGridEvents_BeforeUpdateEvent e) {
            if ((this.BeforeUpdate != null)) {
                this.BeforeUpdate(sender, e);
            }
        }
        
        /// <summary>
        /// Sent with plain EventArgs and no cancel flag, unlike the matching BeforeUpdate.
        /// </summary>
        internal void RaiseOnAfterUpdate(object sender, System.EventArgs e) {
            if ((this.AfterUpdate != null)) {
                this.AfterUpdate(sender, e);
            }
        }
        
        /// <summary>
        /// cancelDelete is the only data on this argument and can be set by any handler.
        /// </summary>
        internal void RaiseOnBeforeDelete(object sender, DIsgGridEvents_BeforeDeleteEvent e) {
            if ((this.BeforeDelete != null)) {
                this.BeforeDelete(sender, e);
            }
        }
        
        /// <summary>
        /// Paired with BeforeDelete and carries no data.
        /// </summary>
        internal void RaiseOnAfterDelete(object sender, System.EventArgs e) {
            if ((this.AfterDelete != null)) {
                this.AfterDelete(sender, e);
            }
        }
        
        /// <summary>
        /// cancelInsert is the only data on this argument and can be set by any handler.
        /// </summary>
        internal void RaiseOnBeforeInsert(object sender, DIsgGridEvents_BeforeInsertEvent e) {
            if ((this.BeforeInsert != null)) {
                this.BeforeInsert(sender, e);
            }
        }
        
        /// <summary>
        /// Paired with BeforeInsert and carries no data.
        /// </summary>
        internal void RaiseOnAfterInsert(object sender, System.EventArgs e) {
            if ((this.AfterInsert != null)) {
                this.AfterInsert(sender, e);
            }
        }
        
        /// <summary>
        /// Identifies the cell whose button was clicked and carries a cancel flag that handlers can
        /// set.
        /// </summary>
        internal void RaiseOnButtonClick(object sender, DIsgGridEvents_ButtonClickEvent e) {
            if ((this.ButtonClick != null)) {
                this.ButtonClick(sender, e);
            }
        }
        
        /// <summary>
        /// colIndex and newPosition describe the requested move; cancelMove can be set by handlers.
        /// </summary>
        internal void RaiseOnColMove(object sender, DIsgGridEvents_ColMoveEvent e) {
            if ((this.ColMove != null)) {
                this.ColMove(sender, e);
            }
        }
        
        /// <summary>
        /// Gives the resized column and a cancelResize flag.
        /// </summary>
        internal void RaiseOnColResize(object sender, DIsgGridEvents_ColResizeEvent e) {
            if ((this.ColResize != null)) {
                this.ColResize(sender, e);
            }
        }
        
        /// <summary>
        /// Gives the hidden column and a cancelHide flag.
        /// </summary>
        internal void RaiseOnColHide(object sender, DIsgGridEvents_ColHideEvent e) {
            if ((this.ColHide != null)) {
                this.ColHide(sender, e);
            }
        }

        /// <summary>
        /// Rows are identified by rowKey here, while columns use colIndex; newPosition and
        /// cancelMove work as in ColMove.
        /// </summary>
        internal void RaiseOnRowMove(object sender, DIsgGridEvents_RowMoveEvent e) {
            if ((this.RowMove != null)) {
                this.RowMove(sender, e);
            }
        }
        
        /// <summary>
        /// Row version of ColResize, keyed by rowKey.
        /// </summary>
        internal void RaiseOnRowResize(object sender, DIsgGridEvents_RowResizeEvent e) {
            if ((this.RowResize != null)) {
                this.RowResize(sender, e);
            }
        }
        
        /// <summary>
        /// Row version of ColHide, keyed by rowKey.
        /// </summary>
        internal void RaiseOnRowHide(object sender, DIsgGridEvents_RowHideEvent e) {
            if ((this.RowHide != null)) {
                this.RowHide(sender, e);
            }
        }
        
        /// <summary>
        /// Runs when the hosted control becomes in-place active and pushes a stored data source
        /// into ocx at that point.
        /// </summary>
        protected override void OnInPlaceActive() {
            // The base call comes first, so the assignment below happens only after the base
            // activation work is done.
            base.OnInPlaceActive();
            // With no stored data source the assignment is skipped and ocx.DataSource keeps its
            // current value; it is never set to null here.
            if ((axDataSource != null)) {
                ocx.DataSource = axDataSource;
            }
        }
    }
    
    /// <summary>
    /// Holds the values of a group change before it is applied: the operation, indexes, sort
    /// settings, footer flag and cancel flag.
    /// </summary>
    public class DIsgGridEvents_BeforeGroupChangeEvent {
        
        public MidaVan.sgGroupOperation operation;
        
        /// <summary>
        /// Carries either a group index or a column index, depending on operation, as the field
        /// name indicates.
        /// </summary>
        public int groupOrColIndex;
        
        public int newIndex;
        
        public MidaVan.sgSortOrder sortOrder;
        
        public MidaVan.sgSortType sortType;
        
        public bool showFooter;
        
        /// <summary>
        /// Writable flag; code holding this instance after handlers run can read whatever they left
        /// in it.
        /// </summary>
        public bool cancel;
        
        /// <summary>
        /// Copies each parameter into the field of the same name. The this qualifier is required
        /// because each parameter hides its field.
        /// </summary>
        public DIsgGridEvents_BeforeGroupChangeEvent(MidaVan.sgGroupOperation operation, int groupOrColIndex, int newIndex, MidaVan.sgSortOrder sortOrder, MidaVan.sgSortType sortType, bool showFooter, bool cancel) {
            this.operation = operation;
            this.groupOrColIndex = groupOrColIndex;
            this.newIndex = newIndex;
            this.sortOrder = sortOrder;
            this.sortType = sortType;
            this.showFooter = showFooter;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Holds only the operation and index, with no cancel flag, since the change has already
    /// happened.
    /// </summary>
    public class DIsgGridEvents_AfterGroupChangeEvent {
        
        public MidaVan.sgGroupOperation operation;
        
        public int groupOrColIndex;
        
        public DIsgGridEvents_AfterGroupChangeEvent(MidaVan.sgGroupOperation operation, int groupOrColIndex) {
            this.operation = operation;
            this.groupOrColIndex = groupOrColIndex;
        }
    }
    
    /// <summary>
    /// messageID is an int, and both payloads are untyped objects whose contents this class does
    /// not check.
    /// </summary>
    public class DIsgGridEvents_PostMessageEventEvent {
        
        public int messageID;
        
        public object data1;

        public object data2;

        public DIsgGridEvents_PostMessageEventEvent(int messageID, object data1, object data2) {
            this.messageID = messageID;
            this.data1 = data1;
            this.data2 = data2;
        }
    }
    
    /// <summary>
    /// One writable flag, initialised from the constructor argument.
    /// </summary>
    public class DIsgGridEvents_PrintStartEvent {
        
        public bool cancelPrint;
        
        public DIsgGridEvents_PrintStartEvent(bool cancelPrint) {
            this.cancelPrint = cancelPrint;
        }
    }
    
    /// <summary>
    /// Pairs the page number with a cancelPrint flag that can be set for that page.
    /// </summary>
    public class DIsgGridEvents_PageStartEvent {
        
        public int pageNumber;
        
        public bool cancelPrint;
        
        public DIsgGridEvents_PageStartEvent(int pageNumber, bool cancelPrint) {
            this.pageNumber = pageNumber;
            this.cancelPrint = cancelPrint;
        }
    }
    
    /// <summary>
    /// Only the page number; there is nothing to cancel.
    /// </summary>
    public class DIsgGridEvents_PageEndEvent {
        
        public int pageNumber;
        
        public DIsgGridEvents_PageEndEvent(int pageNumber) {
            this.pageNumber = pageNumber;
        }
    }
    
    /// <summary>
    /// A single cancelMove flag, with no target position recorded.
    /// </summary>
    public class DIsgGridEvents_BeforeRowColChangeEvent {
        
        public bool cancelMove;
        
        public DIsgGridEvents_BeforeRowColChangeEvent(bool cancelMove) {
            this.cancelMove = cancelMove;
        }
    }
    
    /// <summary>
    /// Records the cell the focus left: lastRowKey and lastColIndex.
    /// </summary>
    public class DIsgGridEvents_RowColChangeEvent {
        
        public int lastRowKey;
        
        public int lastColIndex;
        
        public DIsgGridEvents_RowColChangeEvent(int lastRowKey, int lastColIndex) {
            this.lastRowKey = lastRowKey;
            this.lastColIndex = lastColIndex;
        }
    }
    
    /// <summary>
    /// A single cancelSelect flag.
    /// </summary>
    public class DIsgGridEvents_SelChangeEvent {
        
        public bool cancelSelect;
        
        public DIsgGridEvents_SelChangeEvent(bool cancelSelect) {
            this.cancelSelect = cancelSelect;
        }
    }
    
    /// <summary>
    /// Describes a scroll tip: which bar, an untyped row or column index, the tip size, text,
    /// picture and style, all writable by handlers.
    /// </summary>
    public class DIsgGridEvents_FetchScrollTipEvent {
        
        public MidaVan.sgScrollTip bar;
        
        /// <summary>
        /// Typed as object, so it can hold either a row or a column value depending on bar.
        /// </summary>
        public object rowColIndex;
        
        public float width;

        public float height;

        public string scrollTipText;

        public object picture;

        public MidaVan.SGStyle tipStyle;

        /// <summary>
        /// Stores all seven arguments as given; null text or picture is stored unchanged.
        /// </summary>
        public DIsgGridEvents_FetchScrollTipEvent(MidaVan.sgScrollTip bar, object rowColIndex, float width, float height, string scrollTipText, object picture, MidaVan.SGStyle tipStyle) {
            this.bar = bar;
            this.rowColIndex = rowColIndex;
            this.width = width;
            this.height = height;
            this.scrollTipText = scrollTipText;
            this.picture = picture;
            this.tipStyle = tipStyle;
        }
    }
    
    /// <summary>
    /// Same tip fields as the scroll tip, but aimed at one cell by rowKey, colIndex and cellKind.
    /// </summary>
    public class DIsgGridEvents_FetchCellTipEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public MidaVan.sgCellKind cellKind;
        
        public float width;
        
        public float height;
        
        public string cellTipText;
        
        public object picture;

        public MidaVan.SGStyle tipStyle;

        public DIsgGridEvents_FetchCellTipEvent(int rowKey, int colIndex, MidaVan.sgCellKind cellKind, float width, float height, string cellTipText, object picture, MidaVan.SGStyle tipStyle) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.cellKind = cellKind;
            this.width = width;
            this.height = height;
            this.cellTipText = cellTipText;
            this.picture = picture;
            this.tipStyle = tipStyle;
        }
    }
    
    /// <summary>
    /// groupIndex is a short here, while GroupByBoxHeaderClick uses an int for its group index.
    /// </summary>
    public class DIsgGridEvents_FetchGroupHeaderStyleEvent {
        
        public short groupIndex;
        
        public int rowKey;
        
        public MidaVan.SGStyle headerStyle;
        
        public DIsgGridEvents_FetchGroupHeaderStyleEvent(short groupIndex, int rowKey, MidaVan.SGStyle headerStyle) {
            this.groupIndex = groupIndex;
            this.rowKey = rowKey;
            this.headerStyle = headerStyle;
        }
    }
    
    /// <summary>
    /// Header text plus separate pictures for the expanded and collapsed states.
    /// </summary>
    public class DIsgGridEvents_FetchGroupHeaderDataEvent {
        
        public short groupIndex;
        
        public int rowKey;
        
        public string text;
        
        public object pictureExpanded;

        public object pictureCollapsed;

        public DIsgGridEvents_FetchGroupHeaderDataEvent(short groupIndex, int rowKey, string text, object pictureExpanded, object pictureCollapsed) {
            this.groupIndex = groupIndex;
            this.rowKey = rowKey;
            this.text = text;
            this.pictureExpanded = pictureExpanded;
            this.pictureCollapsed = pictureCollapsed;
        }
    }
    
    /// <summary>
    /// Footer counterpart of the header style argument.
    /// </summary>
    public class DIsgGridEvents_FetchGroupFooterStyleEvent {
        
        public short groupIndex;
        
        public int rowKey;
        
        public MidaVan.SGStyle footerStyle;
        
        public DIsgGridEvents_FetchGroupFooterStyleEvent(short groupIndex, int rowKey, MidaVan.SGStyle footerStyle) {
            this.groupIndex = groupIndex;
            this.rowKey = rowKey;
            this.footerStyle = footerStyle;
        }
    }
    
    /// <summary>
    /// The footer carries only text, with no picture fields.
    /// </summary>
    public class DIsgGridEvents_FetchGroupFooterTextEvent {
        
        public short groupIndex;
        
        public int rowKey;
        
        public string text;
        
        public DIsgGridEvents_FetchGroupFooterTextEvent(short groupIndex, int rowKey, string text) {
            this.groupIndex = groupIndex;
            this.rowKey = rowKey;
            this.text = text;
        }
    }
    
    /// <summary>
    /// Identifies the expanded group by index and rowKey.
    /// </summary>
    public class DIsgGridEvents_AfterGroupExpandEvent {
        
        public short groupIndex;
        
        public int rowKey;
        
        public DIsgGridEvents_AfterGroupExpandEvent(short groupIndex, int rowKey) {
            this.groupIndex = groupIndex;
            this.rowKey = rowKey;
        }
    }
    
    /// <summary>
    /// Same fields as AfterGroupExpand, for a collapse.
    /// </summary>
    public class DIsgGridEvents_AfterGroupCollapseEvent {
        
        public short groupIndex;
        
        public int rowKey;
        
        public DIsgGridEvents_AfterGroupCollapseEvent(short groupIndex, int rowKey) {
            this.groupIndex = groupIndex;
            this.rowKey = rowKey;
        }
    }
    
    /// <summary>
    /// Two cells to compare plus a short result field that handlers can overwrite.
    /// </summary>
    public class DIsgGridEvents_CompareCellsEvent {
        
        public int rowKey1;
        
        public int colIndex1;
        
        public int rowKey2;
        
        public int colIndex2;
        
        /// <summary>
        /// A short chosen by handlers. This class does not restrict its value or give meaning to
        /// it.
        /// </summary>
        public short result;
        
        public DIsgGridEvents_CompareCellsEvent(int rowKey1, int colIndex1, int rowKey2, int colIndex2, short result) {
            this.rowKey1 = rowKey1;
            this.colIndex1 = colIndex1;
            this.rowKey2 = rowKey2;
            this.colIndex2 = colIndex2;
            this.result = result;
        }
    }
    
    /// <summary>
    /// The column that was clicked plus a cancelSort flag.
    /// </summary>
    public class DIsgGridEvents_BeforeClickSortEvent {
        
        public int colIndex;
        
        public bool cancelSort;
        
        public DIsgGridEvents_BeforeClickSortEvent(int colIndex, bool cancelSort) {
            this.colIndex = colIndex;
            this.cancelSort = cancelSort;
        }
    }
    
    /// <summary>
    /// The column that was sorted, with no flag.
    /// </summary>
    public class DIsgGridEvents_AfterClickSortEvent {
        
        public int colIndex;
        
        public DIsgGridEvents_AfterClickSortEvent(int colIndex) {
            this.colIndex = colIndex;
        }
    }
    
    /// <summary>
    /// Locates a cell by rowKey, colIndex and rowBookmark; value is writable.
    /// </summary>
    public class DIsgGridEvents_FetchColumnDataEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public object rowBookmark;
        
        public object value;
        
        public DIsgGridEvents_FetchColumnDataEvent(int rowKey, int colIndex, object rowBookmark, object value) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.rowBookmark = rowBookmark;
            this.value = value;
        }
    }
    
    /// <summary>
    /// Old and new top row and left column. Comparing each pair shows which axis moved, for example
    /// equal top rows with different left columns means a sideways scroll only.
    /// </summary>
    public class DIsgGridEvents_AfterScrollEvent {
        
        public int oldTopRow;
        
        public int oldLeftCol;
        
        public int newTopRow;
        
        public int newLeftCol;
        
        public DIsgGridEvents_AfterScrollEvent(int oldTopRow, int oldLeftCol, int newTopRow, int newLeftCol) {
            this.oldTopRow = oldTopRow;
            this.oldLeftCol = oldLeftCol;
            this.newTopRow = newTopRow;
            this.newLeftCol = newLeftCol;
        }
    }
    
    /// <summary>
    /// Only the column index of the failing value item.
    /// </summary>
    public class DIsgGridEvents_ValueItemErrorEvent {
        
        public int colIndex;
        
        public DIsgGridEvents_ValueItemErrorEvent(int colIndex) {
            this.colIndex = colIndex;
        }
    }
    
    /// <summary>
    /// The data object being dragged plus the allowed effects as an int.
    /// </summary>
    public class DIsgGridEvents_OLEStartDragEvent {
        
        public MidaVan.SGDataObject data;
        
        public int allowedEffects;
        
        public DIsgGridEvents_OLEStartDragEvent(MidaVan.SGDataObject data, int allowedEffects) {
            this.data = data;
            this.allowedEffects = allowedEffects;
        }
    }
    
    /// <summary>
    /// The current effect plus a defaultCursors flag that can be changed on the instance.
    /// </summary>
    public class DIsgGridEvents_OLEGiveFeedbackEvent {
        
        public int effect;
        
        public bool defaultCursors;
        
        public DIsgGridEvents_OLEGiveFeedbackEvent(int effect, bool defaultCursors) {
            this.effect = effect;
            this.defaultCursors = defaultCursors;
        }
    }
    
    /// <summary>
    /// The data object plus a short dataFormat code.
    /// </summary>
    public class DIsgGridEvents_OLESetDataEvent {
        
        public MidaVan.SGDataObject data;
        
        public short dataFormat;
        
        public DIsgGridEvents_OLESetDataEvent(MidaVan.SGDataObject data, short dataFormat) {
            this.data = data;
            this.dataFormat = dataFormat;
        }
    }
    
    /// <summary>
    /// The final effect as an int.
    /// </summary>
    public class DIsgGridEvents_OLECompleteDragEvent {
        
        public int effect;
        
        public DIsgGridEvents_OLECompleteDragEvent(int effect) {
            this.effect = effect;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnFetchCellStyle: cell position, the cell's value and a replaceable style
    /// reference.
    /// </summary>
    public class DIsgGridEvents_FetchCellStyleEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public object cellValue;
        
        public MidaVan.SGStyle cellStyle;
        
        public DIsgGridEvents_FetchCellStyleEvent(int rowKey, int colIndex, object cellValue, MidaVan.SGStyle cellStyle) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.cellValue = cellValue;
            this.cellStyle = cellStyle;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnVirtualAddRow: the row buffer and a cancel flag.
    /// </summary>
    public class DIsgGridEvents_VirtualAddRowEvent {
        
        public MidaVan.SGRowBuffer rowBuffer;
        
        public bool cancel;
        
        public DIsgGridEvents_VirtualAddRowEvent(MidaVan.SGRowBuffer rowBuffer, bool cancel) {
            this.rowBuffer = rowBuffer;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnVirtualDeleteRow; it holds both a positional rowIndex and a rowBookmark for
    /// the same row.
    /// </summary>
    public class DIsgGridEvents_VirtualDeleteRowEvent {
        
        public int rowIndex;
        
        public object rowBookmark;
        
        public bool cancel;
        
        public DIsgGridEvents_VirtualDeleteRowEvent(int rowIndex, object rowBookmark, bool cancel) {
            this.rowIndex = rowIndex;
            this.rowBookmark = rowBookmark;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnVirtualReadData; the buffer is the only field.
    /// </summary>
    public class DIsgGridEvents_VirtualReadDataEvent {
        
        public MidaVan.SGRowBuffer rowBuffer;
        
        public DIsgGridEvents_VirtualReadDataEvent(MidaVan.SGRowBuffer rowBuffer) {
            this.rowBuffer = rowBuffer;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnVirtualWriteData: the buffer and a cancel flag.
    /// </summary>
    public class DIsgGridEvents_VirtualWriteDataEvent {
        
        public MidaVan.SGRowBuffer rowBuffer;
        
        public bool cancel;
        
        public DIsgGridEvents_VirtualWriteDataEvent(MidaVan.SGRowBuffer rowBuffer, bool cancel) {
            this.rowBuffer = rowBuffer;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnFormatText; value is untyped, so handlers must check its runtime type before
    /// converting it.
    /// </summary>
    public class DIsgGridEvents_FormatTextEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public MidaVan.sgCellKind cellKind;
        
        public object value;
        
        public DIsgGridEvents_FormatTextEvent(int rowKey, int colIndex, MidaVan.sgCellKind cellKind, object value) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.cellKind = cellKind;
            this.value = value;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnGroupByBoxHeaderClick.
    /// </summary>
    public class DIsgGridEvents_GroupByBoxHeaderClickEvent {
        
        public int groupIndex;
        
        public DIsgGridEvents_GroupByBoxHeaderClickEvent(int groupIndex) {
            this.groupIndex = groupIndex;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnKeyDownEvent; keyCode and shift are both shorts.
    /// </summary>
    public class DIsgGridEvents_KeyDownEvent {
        
        public short keyCode;
        
        public short shift;
        
        public DIsgGridEvents_KeyDownEvent(short keyCode, short shift) {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnKeyPressEvent.
    /// </summary>
    public class DIsgGridEvents_KeyPressEvent {
        
        public short keyASCII;
        
        public DIsgGridEvents_KeyPressEvent(short keyASCII) {
            this.keyASCII = keyASCII;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnKeyUpEvent; same layout as the KeyDown argument.
    /// </summary>
    public class DIsgGridEvents_KeyUpEvent {
        
        public short keyCode;
        
        public short shift;
        
        public DIsgGridEvents_KeyUpEvent(short keyCode, short shift) {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnBeforeEdit: cell position, the starting key and a cancel flag.
    /// </summary>
    public class DIsgGridEvents_BeforeEditEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public short keyASCII;
        
        public bool cancel;
        
        public DIsgGridEvents_BeforeEditEvent(int rowKey, int colIndex, short keyASCII, bool cancel) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.keyASCII = keyASCII;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnAfterEdit.
    /// </summary>
    public class DIsgGridEvents_AfterEditEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public DIsgGridEvents_AfterEditEvent(int rowKey, int colIndex) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnValidateEdit; oldValue is untyped and may hold any object, including null.
    /// </summary>
    public class DIsgGridEvents_ValidateEditEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public object oldValue;
        
        public bool cancel;
        
        public DIsgGridEvents_ValidateEditEvent(int rowKey, int colIndex, object oldValue, bool cancel) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.oldValue = oldValue;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnKeyDownEdit.
    /// </summary>
    public class DIsgGridEvents_KeyDownEditEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public short keyCode;
        
        public short shift;
        
        public DIsgGridEvents_KeyDownEditEvent(int rowKey, int colIndex, short keyCode, short shift) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnKeyPressEdit.
    /// </summary>
    public class DIsgGridEvents_KeyPressEditEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public short keyASCII;
        
        public DIsgGridEvents_KeyPressEditEvent(int rowKey, int colIndex, short keyASCII) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.keyASCII = keyASCII;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnKeyUpEdit.
    /// </summary>
    public class DIsgGridEvents_KeyUpEditEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public short keyCode;
        
        public short shift;
        
        public DIsgGridEvents_KeyUpEditEvent(int rowKey, int colIndex, short keyCode, short shift) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnColHeadClick.
    /// </summary>
    public class DIsgGridEvents_ColHeadClickEvent {
        
        public int colIndex;
        
        public DIsgGridEvents_ColHeadClickEvent(int colIndex) {
            this.colIndex = colIndex;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnRowHeadClick.
    /// </summary>
    public class DIsgGridEvents_RowHeadClickEvent {
        
        public int rowKey;
        
        public DIsgGridEvents_RowHeadClickEvent(int rowKey) {
            this.rowKey = rowKey;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnError.
    /// </summary>
    public class DIsgGridEvents_ErrorEvent {
        
        public int errorCode;
        
        public bool showMessage;
        
        public DIsgGridEvents_ErrorEvent(int errorCode, bool showMessage) {
            this.errorCode = errorCode;
            this.showMessage = showMessage;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnBeforeUpdate.
    /// </summary>
    public class DIsgGridEvents_BeforeUpdateEvent {
        
        public bool cancelUpdate;
        
        public DIsgGridEvents_BeforeUpdateEvent(bool cancelUpdate) {
            this.cancelUpdate = cancelUpdate;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnBeforeDelete.
    /// </summary>
    public class DIsgGridEvents_BeforeDeleteEvent {
        
        public bool cancelDelete;
        
        public DIsgGridEvents_BeforeDeleteEvent(bool cancelDelete) {
            this.cancelDelete = cancelDelete;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnBeforeInsert.
    /// </summary>
    public class DIsgGridEvents_BeforeInsertEvent {
        
        public bool cancelInsert;
        
        public DIsgGridEvents_BeforeInsertEvent(bool cancelInsert) {
            this.cancelInsert = cancelInsert;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnButtonClick.
    /// </summary>
    public class DIsgGridEvents_ButtonClickEvent {
        
        public int rowKey;
        
        public int colIndex;
        
        public bool cancel;
        
        public DIsgGridEvents_ButtonClickEvent(int rowKey, int colIndex, bool cancel) {
            this.rowKey = rowKey;
            this.colIndex = colIndex;
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnColMove.
    /// </summary>
    public class DIsgGridEvents_ColMoveEvent {
        
        public int colIndex;
        
        public int newPosition;
        
        public bool cancelMove;
        
        public DIsgGridEvents_ColMoveEvent(int colIndex, int newPosition, bool cancelMove) {
            this.colIndex = colIndex;
            this.newPosition = newPosition;
            this.cancelMove = cancelMove;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnColResize.
    /// </summary>
    public class DIsgGridEvents_ColResizeEvent {
        
        public int colIndex;
        
        public bool cancelResize;
        
        public DIsgGridEvents_ColResizeEvent(int colIndex, bool cancelResize) {
            this.colIndex = colIndex;
            this.cancelResize = cancelResize;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnColHide.
    /// </summary>
    public class DIsgGridEvents_ColHideEvent {
        
        public int colIndex;
        
        public bool cancelHide;
        
        public DIsgGridEvents_ColHideEvent(int colIndex, bool cancelHide) {
            this.colIndex = colIndex;
            this.cancelHide = cancelHide;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnRowMove.
    /// </summary>
    public class DIsgGridEvents_RowMoveEvent {
        
        public int rowKey;
        
        public int newPosition;
        
        public bool cancelMove;
        
        public DIsgGridEvents_RowMoveEvent(int rowKey, int newPosition, bool cancelMove) {
            this.rowKey = rowKey;
            this.newPosition = newPosition;
            this.cancelMove = cancelMove;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnRowResize.
    /// </summary>
    public class DIsgGridEvents_RowResizeEvent {
        
        public int rowKey;
        
        public bool cancelResize;
        
        public DIsgGridEvents_RowResizeEvent(int rowKey, bool cancelResize) {
            this.rowKey = rowKey;
            this.cancelResize = cancelResize;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnRowHide.
    /// </summary>
    public class DIsgGridEvents_RowHideEvent {
        
        public int rowKey;
        
        public bool cancelHide;
        
        public DIsgGridEvents_RowHideEvent(int rowKey, bool cancelHide) {
            this.rowKey = rowKey;
            this.cancelHide = cancelHide;
        }
    }
    
    /// <summary>
    /// button and shift are the control's short codes; x and y are the point in the grid.
    /// </summary>
    public class DIsgGridEvents_MouseDownEvent {
        
        public short button;
        
        public short shift;
        
        /// <summary>
        /// Integer coordinates, whereas the OLE drag arguments below use float coordinates.
        /// </summary>
        public int x;
        
        public int y;
        
        public DIsgGridEvents_MouseDownEvent(short button, short shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnMouseUpEvent; same layout as the mouse down argument.
    /// </summary>
    public class DIsgGridEvents_MouseUpEvent {
        
        public short button;
        
        public short shift;
        
        public int x;
        
        public int y;
        
        public DIsgGridEvents_MouseUpEvent(short button, short shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnMouseMoveEvent; same layout as the mouse down argument.
    /// </summary>
    public class DIsgGridEvents_MouseMoveEvent {
        
        public short button;
        
        public short shift;
        
        public int x;
        
        public int y;
        
        public DIsgGridEvents_MouseMoveEvent(short button, short shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Same four fields as the plain mouse down argument, kept as a separate type for the edit
    /// variant.
    /// </summary>
    public class DIsgGridEvents_MouseDownEditEvent {
        
        public short button;
        
        public short shift;
        
        public int x;
        
        public int y;
        
        public DIsgGridEvents_MouseDownEditEvent(short button, short shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Edit variant of the mouse up argument, with identical fields.
    /// </summary>
    public class DIsgGridEvents_MouseUpEditEvent {
        
        public short button;
        
        public short shift;
        
        public int x;
        
        public int y;
        
        public DIsgGridEvents_MouseUpEditEvent(short button, short shift, int x, int y) {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// effect and state set by the handlers are returned to the control.
    /// </summary>
    public class DIsgGridEvents_OLEDragOverEvent {
        
        public MidaVan.SGDataObject data;
        
        public int effect;
        
        public short button;
        
        public short shift;
        
        public float x;
        
        public float y;
        
        /// <summary>
        /// A short code beside effect; the constructor stores it as given without checking it.
        /// </summary>
        public short state;
        
        /// <summary>
        /// Copies all seven values unchanged, including a null data reference.
        /// </summary>
        public DIsgGridEvents_OLEDragOverEvent(MidaVan.SGDataObject data, int effect, short button, short shift, float x, float y, short state) {
            this.data = data;
            this.effect = effect;
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
            this.state = state;
        }
    }
    
    /// <summary>
    /// Used by RaiseOnOLEDragDrop: the same fields as the drag-over argument except state.
    /// </summary>
    public class DIsgGridEvents_OLEDragDropEvent {
        
        public MidaVan.SGDataObject data;
        
        public int effect;
        
        public short button;
        
        public short shift;
        
        public float x;
        
        public float y;
        
        /// <summary>
        /// Stores each argument as given; effect can then be overwritten by any handler on the
        /// shared instance.
        /// </summary>
        public DIsgGridEvents_OLEDragDropEvent(MidaVan.SGDataObject data, int effect, short button, short shift, float x, float y) {
            this.data = data;
            this.effect = effect;
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }
}
