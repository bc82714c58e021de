/*
 * Wraps an ActiveX grid control as a Windows Forms host class. AxSGGrid declares the grid's events
 * for subscribers and forwards a set of grid methods to the underlying object held in ocx. Each
 * forwarding method first checks that ocx is set and, if it is not, throws
 * InvalidActiveXStateException naming itself, so these methods can be used only once that object
 * exists. After the check, the call and its arguments pass straight through to the grid, with two
 * exceptions: an Image is converted to a picture interface, and the sort parameters are passed by
 * reference. The class attributes tie it to the control's class id, show it at design time and
 * make BeforeEdit its default event.
 */
namespace AxMidaVan
{
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    [System.ComponentModel.DefaultEvent("BeforeEdit")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{32b72621-377c-4bb3-b51e-64310f0d5c01}")]
    public partial class AxSGGrid : AxHostStandIn.AxHost
    {
        /// <summary>
        /// Events that subscribers can handle. Those typed with a DIsgGridEvents_ delegate receive
        /// arguments specific to that event. Those typed System.EventHandler, such as
        /// MouseClickEdit, DataSourceChanged or AfterUpdate, receive only the sender and plain
        /// EventArgs.
        /// </summary>
        public event DIsgGridEvents_PageEndEventHandler PageEnd;
        public event DIsgGridEvents_MouseDownEditEventHandler MouseDownEdit;
        public event DIsgGridEvents_MouseUpEditEventHandler MouseUpEdit;
        public event System.EventHandler MouseClickEdit;
        public event System.EventHandler MouseDblClickEdit;
        public event DIsgGridEvents_BeforeRowColChangeEventHandler BeforeRowColChange;
        public event DIsgGridEvents_RowColChangeEventHandler RowColChange;
        public event DIsgGridEvents_SelChangeEventHandler SelChange;
        public event DIsgGridEvents_FetchScrollTipEventHandler FetchScrollTip;
        public event DIsgGridEvents_FetchCellTipEventHandler FetchCellTip;
        public event DIsgGridEvents_FetchGroupHeaderStyleEventHandler FetchGroupHeaderStyle;
        public event DIsgGridEvents_FetchGroupHeaderDataEventHandler FetchGroupHeaderData;
        public event DIsgGridEvents_FetchGroupFooterStyleEventHandler FetchGroupFooterStyle;
        public event DIsgGridEvents_FetchGroupFooterTextEventHandler FetchGroupFooterText;
        public event DIsgGridEvents_AfterGroupExpandEventHandler AfterGroupExpand;
        public event DIsgGridEvents_AfterGroupCollapseEventHandler AfterGroupCollapse;
        public event DIsgGridEvents_CompareCellsEventHandler CompareCells;
        public event DIsgGridEvents_BeforeClickSortEventHandler BeforeClickSort;
        public event DIsgGridEvents_AfterClickSortEventHandler AfterClickSort;
        public event DIsgGridEvents_FetchColumnDataEventHandler FetchColumnData;
        public event DIsgGridEvents_AfterScrollEventHandler AfterScroll;
        public event System.EventHandler DataSourceChanged;
        public event DIsgGridEvents_ValueItemErrorEventHandler ValueItemError;
        public event DIsgGridEvents_OLEStartDragEventHandler OLEStartDrag;
        public event DIsgGridEvents_OLEGiveFeedbackEventHandler OLEGiveFeedback;
        public event DIsgGridEvents_OLESetDataEventHandler OLESetData;
        public event DIsgGridEvents_OLECompleteDragEventHandler OLECompleteDrag;
        public event DIsgGridEvents_OLEDragOverEventHandler OLEDragOver;
        public event DIsgGridEvents_OLEDragDropEventHandler OLEDragDrop;
        public event System.EventHandler DropDownOpen;
        public event DIsgGridEvents_FetchCellStyleEventHandler FetchCellStyle;
        public event DIsgGridEvents_VirtualAddRowEventHandler VirtualAddRow;
        public event DIsgGridEvents_VirtualDeleteRowEventHandler VirtualDeleteRow;
        public event DIsgGridEvents_VirtualReadDataEventHandler VirtualReadData;
        public event DIsgGridEvents_VirtualWriteDataEventHandler VirtualWriteData;
        public event DIsgGridEvents_FormatTextEventHandler FormatText;
        public event DIsgGridEvents_GroupByBoxHeaderClickEventHandler GroupByBoxHeaderClick;
        /// <summary>
        /// These input events carry an Event suffix (ClickEvent, KeyDownEvent, MouseDownEvent and
        /// so on), unlike DblClick and the edit-mode input events such as KeyDownEdit or
        /// MouseUpEdit.
        /// </summary>
        public event System.EventHandler ClickEvent;
        public event System.EventHandler DblClick;
        public event DIsgGridEvents_KeyDownEventHandler KeyDownEvent;
        public event DIsgGridEvents_KeyPressEventHandler KeyPressEvent;
        public event DIsgGridEvents_KeyUpEventHandler KeyUpEvent;
        public event DIsgGridEvents_MouseDownEventHandler MouseDownEvent;
        public event DIsgGridEvents_MouseMoveEventHandler MouseMoveEvent;
        public event DIsgGridEvents_MouseUpEventHandler MouseUpEvent;
        /// <summary>
        /// BeforeEdit is the event named by the DefaultEvent attribute on the class, so the
        /// designer treats it as the grid's default event.
        /// </summary>
        public event DIsgGridEvents_BeforeEditEventHandler BeforeEdit;
        public event DIsgGridEvents_AfterEditEventHandler AfterEdit;
        public event DIsgGridEvents_ValidateEditEventHandler ValidateEdit;
        public event DIsgGridEvents_KeyDownEditEventHandler KeyDownEdit;
        public event DIsgGridEvents_KeyPressEditEventHandler KeyPressEdit;
        public event DIsgGridEvents_KeyUpEditEventHandler KeyUpEdit;
        public event System.EventHandler Change;
        public event DIsgGridEvents_ColHeadClickEventHandler ColHeadClick;
        public event DIsgGridEvents_RowHeadClickEventHandler RowHeadClick;
        public event System.EventHandler OnInit;
        public event DIsgGridEvents_ErrorEventHandler Error;
        public event DIsgGridEvents_BeforeUpdateEventHandler BeforeUpdate;
        public event System.EventHandler AfterUpdate;
        public event DIsgGridEvents_BeforeDeleteEventHandler BeforeDelete;
        public event System.EventHandler AfterDelete;
        public event DIsgGridEvents_BeforeInsertEventHandler BeforeInsert;
        public event System.EventHandler AfterInsert;
        public event DIsgGridEvents_ButtonClickEventHandler ButtonClick;
        public event DIsgGridEvents_ColMoveEventHandler ColMove;
        public event DIsgGridEvents_ColResizeEventHandler ColResize;
        public event DIsgGridEvents_ColHideEventHandler ColHide;
        public event DIsgGridEvents_RowMoveEventHandler RowMove;
        public event DIsgGridEvents_RowResizeEventHandler RowResize;
        public event DIsgGridEvents_RowHideEventHandler RowHide;
        public event DIsgGridEvents_BeforeGroupChangeEventHandler BeforeGroupChange;
        public event DIsgGridEvents_AfterGroupChangeEventHandler AfterGroupChange;
        public event DIsgGridEvents_PostMessageEventEventHandler PostMessageEvent;
        public event DIsgGridEvents_PrintStartEventHandler PrintStart;
        public event System.EventHandler PrintEnd;
        public event DIsgGridEvents_PageStartEventHandler PageStart;

        /// <summary>
        /// Underlying grid object that every method below forwards to. While it is null, each
        /// method throws instead of calling through.
        /// </summary>
        private MidaVan.IsgGrid ocx;
        private AxSGGridEventMulticaster eventMulticaster;
        private ConnectionPointCookie cookie;
        private object axDataSource;

        /// <summary>
        /// Passes the base the same class id as the ClsidAttribute on this class, written without
        /// braces.
        /// </summary>
        public AxSGGrid() : base("32b72621-377c-4bb3-b51e-64310f0d5c01")
        {
        }

        public virtual MidaVan.SGStyle GetEffectiveCellStyle(int rowKey, int colIndex)
        {
            // Each method repeats this guard. It reports a missing control object as
            // InvalidActiveXStateException, carrying the method's own name and the MethodInvoke
            // kind, rather than letting the call fail on a null reference.
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetEffectiveCellStyle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The row is given by key but the column by numeric index, whereas EnsureCellVisible
            // identifies the column by a string key.
            return this.ocx.GetEffectiveCellStyle(rowKey, colIndex);
        }
        
        public virtual void set_OLEDropIcons(int effect, System.Drawing.Image param0)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_OLEDropIcons", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The Image is converted with GetIPictureFromPicture and cast to stdole.IPictureDisp
            // before it reaches the grid. If the converted value is not of that type, the cast
            // throws InvalidCastException. The effect argument is passed unchanged.
            this.ocx.set_OLEDropIcons(effect, ((stdole.IPictureDisp)(GetIPictureFromPicture(param0))));
        }
        
        /// <summary>
        /// Sorts only the rows whose positions fall between rowPosStart and rowPosEnd; these are
        /// row positions, not row keys. The sort keys follow as a parameter array of column key,
        /// sort order and sort type, one triple per key.
        /// </summary>
        public virtual void Sort(int rowPosStart, int rowPosEnd, params object[] parameters)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Sort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The parameter array is passed by reference. When the caller lists the values inline,
            // the array is built for this call only, so nothing the grid writes back reaches the
            // caller. For example, sorting by two keys takes six values: key, order, type, key,
            // order, type.
            this.ocx.Sort(rowPosStart, rowPosEnd, ref parameters);
        }
        
        public virtual void EnsureCellVisible(int rowKey, string colKey)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnsureCellVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // colKey is a string key here, unlike the integer column index used by
            // GetEffectiveCellStyle. The row is given by key, as in GetEffectiveCellStyle.
            this.ocx.EnsureCellVisible(rowKey, colKey);
        }
        
        public virtual string GetLayoutString(MidaVan.sgLayoutFormat format)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLayoutString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Returns the grid's layout as a string in the requested sgLayoutFormat. The two
            // loading methods below take the same format type.
            return this.ocx.GetLayoutString(format);
        }
        
        public virtual void LoadLayoutFromFile(string filePath, MidaVan.sgLayoutFormat format)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadLayoutFromFile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Forwards the path and format unchanged; the grid itself opens and reads the file.
            this.ocx.LoadLayoutFromFile(filePath, format);
        }
        
        public virtual void LoadLayoutFromURL(string fileURL, MidaVan.sgLayoutFormat format)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadLayoutFromURL", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Same forwarding as LoadLayoutFromFile, except that the layout source is given as a
            // URL string instead of a file path.
            this.ocx.LoadLayoutFromURL(fileURL, format);
        }
    }
}
