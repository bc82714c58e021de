/*
 * Wraps a COM control for Windows Forms. AttachInterfaces casts the hosted object to
 * DynamiCubeLib.IDCube and stores it in ocx, and every property and method then checks ocx and
 * forwards to it. CreateSink hands an AxDCubeEventMulticaster, built around this wrapper, to a
 * connection point for IDCubeEvents, and DetachSink ends that subscription through the saved
 * cookie. All three overrides swallow any exception. A failed attach therefore shows up later as
 * InvalidActiveXStateException from a member, and a failed sink shows up as events that never
 * fire.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxDynamiCubeLib
{
    /// <summary>
    /// Wrapper of the DynamiCube control. HeaderCaption is the property the designer selects first and
    /// DblClick the event it wires on a double click; neither changes anything at run time.
    /// </summary>
    [DefaultProperty("HeaderCaption")]
    [DesignTimeVisible(true)]
    [DefaultEvent("DblClick")]
    [AxHost.ClsidAttribute("{65afbf24-ac0f-416c-b676-bc08d4a7b450}")]
    public class AxDCube : AxHostStandIn.AxHost
    {
        /// <summary>
        /// Passes the same class id as the Clsid attribute, without the braces. The body adds
        /// nothing, so all creation work is left to the base class.
        /// </summary>
        public AxDCube() :
                base("65afbf24-ac0f-416c-b676-bc08d4a7b450")
        {
        }

        /// <summary>
        /// Null until AttachInterfaces succeeds; every member below then throws
        /// InvalidActiveXStateException instead of calling through it.
        /// </summary>
        private DynamiCubeLib.IDCube ocx = null;

        /// <summary>
        /// Built in CreateSink with a reference back to this wrapper, so that it can call the
        /// RaiseOn* methods. It reaches the control only through the cookie created right after it.
        /// </summary>
        private AxDCubeEventMulticaster eventMulticaster = null;

        /// <summary>
        /// The connection point subscription that DetachSink ends; null when CreateSink failed.
        /// </summary>
        private ConnectionPointCookie cookie;

        #region AxHost Overrides

        /// <summary>
        /// A failure to connect is absorbed: the control then works for properties and methods but
        /// raises none of its events.
        /// </summary>
        protected override void CreateSink()
        {
            // Both steps share one try. If building the multicaster throws, no cookie is
            // attempted. If the cookie throws, eventMulticaster is already assigned but cookie
            // keeps its earlier value, which is null on a first call.
            try
            {
                this.eventMulticaster = new AxDCubeEventMulticaster(this);
                // Connects the multicaster to ocx for the IDCubeEvents interface, so ocx must
                // already hold the object set by AttachInterfaces. The returned cookie is the only
                // handle DetachSink has to end the connection.
                this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(DynamiCubeLib.IDCubeEvents));
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Ends event delivery by touching only cookie. The eventMulticaster field and all event
        /// subscribers are left as they are.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // When CreateSink failed and cookie is null, this dereference throws and the catch
                // turns the detach into a no-op. Errors from the disconnect itself are dropped the
                // same way.
                this.cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// The only place ocx is assigned. Until it succeeds, every property and method throws, and
        /// CreateSink has no object to connect to.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // The cast throws if the hosted object does not implement IDCube. The catch then
                // leaves ocx at its earlier value, which is null unless it was set before.
                this.ocx = (DynamiCubeLib.IDCube)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }
        #endregion

        #region "IDCube"

        /// <summary>
        /// Every member checks ocx and forwards unchanged; ranges and the meaning of each row,
        /// column and depth are the control's, and its errors surface as they are.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DynamiCubeLib.Fields Fields
        {
            // Read-only here. The wrapper keeps no reference to the returned object, so each read
            // asks the control again.
            get
            {
                // PropertyGet in the exception tells the caller which kind of access failed.
                // Setters pass PropertySet and methods pass MethodInvoke, each with its own member
                // name.
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Fields", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Fields;
            }
        }

        /// <summary>
        /// DataFields, RowFields, ColFields and PageFields follow the same read-only pattern as
        /// Fields, each returning the control's collection of that name.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DynamiCubeLib.Fields DataFields
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DataFields", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DataFields;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DynamiCubeLib.Fields RowFields
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RowFields", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RowFields;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DynamiCubeLib.Fields ColFields
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ColFields", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ColFields;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DynamiCubeLib.Fields PageFields
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PageFields", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.PageFields;
            }
        }

        /// <summary>
        /// RowCount and ColCount are not cached here, so every read is a fresh call on the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 RowCount
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RowCount", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RowCount;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 ColCount
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ColCount", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ColCount;
            }
        }

        /// <summary>
        /// Hidden serialization means the designer writes no code for this property, so a selection
        /// can only be set at run time. The setter passes the value on without checking it against
        /// RowCount or SelEndRow.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 SelStartRow
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelStartRow", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SelStartRow;
            }
            // The setter repeats the ocx check with PropertySet. Assigning before the control is
            // attached therefore throws, because the wrapper has no field to hold the value for
            // later.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelStartRow", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SelStartRow = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 SelEndRow
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelEndRow", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SelEndRow;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelEndRow", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SelEndRow = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 SelStartCol
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelStartCol", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SelStartCol;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelStartCol", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SelStartCol = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 SelEndCol
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelEndCol", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SelEndCol;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelEndCol", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SelEndCol = value;
            }
        }

        /// <summary>
        /// Although the designer selects HeaderCaption first, Hidden keeps the designer from
        /// writing its value into generated code. A caption must therefore be assigned in code
        /// after the control is attached.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.String HeaderCaption
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HeaderCaption", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HeaderCaption;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HeaderCaption", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.HeaderCaption = value;
            }
        }

        /// <summary>
        /// The string is handed to the control untouched. The wrapper neither parses nor stores it,
        /// so reading it back returns whatever the control reports.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.String DCConnect
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DCConnect", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DCConnect;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DCConnect", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DCConnect = value;
            }
        }

        /// <summary>
        /// DCRecordSource works like DCConnect: a plain string forwarded both ways with no local
        /// copy.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.String DCRecordSource
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DCRecordSource", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DCRecordSource;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DCRecordSource", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DCRecordSource = value;
            }
        }

        /// <summary>
        /// Forwarded as a System.Boolean. The wrapper performs no refresh of its own when this
        /// value changes.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Boolean AutoDataRefresh
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AutoDataRefresh", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AutoDataRefresh;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AutoDataRefresh", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AutoDataRefresh = value;
            }
        }

        /// <summary>
        /// Uses the control's own PrtOrientation enumeration, so its values come from
        /// DynamiCubeLib, not from System.Drawing.Printing.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual DynamiCubeLib.PrtOrientation PrinterOrientation
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PrinterOrientation", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.PrinterOrientation;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PrinterOrientation", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.PrinterOrientation = value;
            }
        }

        /// <summary>
        /// Like PrinterOrientation, this is read and written directly on the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Boolean PrinterSizeToFit
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PrinterSizeToFit", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.PrinterSizeToFit;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PrinterSizeToFit", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.PrinterSizeToFit = value;
            }
        }

        /// <summary>
        /// Methods from here on use the MethodInvoke kind. Indexes such as row are passed as given,
        /// with no bounds check against RowCount or ColCount.
        /// </summary>
        public virtual System.Int32 GetRowDepth(System.Int32 row)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetRowDepth", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetRowDepth(row);
        }

        public virtual System.Int32 GetColDepth(System.Int32 col)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetColDepth", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetColDepth(col);
        }

        /// <summary>
        /// GetMaxRowDepth and GetMaxColDepth take no arguments and return the control's result as
        /// it is.
        /// </summary>
        public virtual System.Int32 GetMaxRowDepth()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetMaxRowDepth", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetMaxRowDepth();
        }

        public virtual System.Int32 GetMaxColDepth()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetMaxColDepth", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetMaxColDepth();
        }

        /// <summary>
        /// The argument and the result pass through as plain Int32 values. Any end-of-sequence
        /// value is whatever the control returns; the wrapper defines none.
        /// </summary>
        public virtual System.Int32 GetNextRow(System.Int32 row)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetNextRow", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetNextRow(row);
        }

        public virtual System.Int32 GetNextCol(System.Int32 col)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetNextCol", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetNextCol(col);
        }

        /// <summary>
        /// Returns System.Object, so callers must cast or convert the heading themselves.
        /// ColHeading below behaves the same way.
        /// </summary>
        public virtual System.Object RowHeading(System.Int32 row, System.Int32 depth)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("RowHeading", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.RowHeading(row, depth);
        }

        public virtual System.Object ColHeading(System.Int32 col, System.Int32 depth)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("ColHeading", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.ColHeading(col, depth);
        }

        /// <summary>
        /// Like the headings, the cell value arrives as System.Object, unconverted.
        /// </summary>
        public virtual System.Object DataValue(System.Int32 row, System.Int32 col)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("DataValue", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.DataValue(row, col);
        }

        public virtual System.Int32 ColWidth(System.Int32 col)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("ColWidth", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.ColWidth(col);
        }

        public virtual DynamiCubeLib.Field GetDataFieldFromColumn(System.Int32 col)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetDataFieldFromColumn", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.GetDataFieldFromColumn(col);
        }

        /// <summary>
        /// Takes no coordinates, so the hit record comes entirely from the control.
        /// </summary>
        public virtual DynamiCubeLib.HitRecord CalcHit()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("CalcHit", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.CalcHit();
        }

        /// <summary>
        /// Forwarded with no argument. The wrapper raises nothing itself, so any later notice has
        /// to come from the control through the sink.
        /// </summary>
        public virtual void RefreshData()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("RefreshData", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.RefreshData();
        }

        /// <summary>
        /// The file name goes to the control as given. The wrapper neither resolves relative paths
        /// nor checks that the file exists.
        /// </summary>
        public virtual void Load(System.String fileName)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Load", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.Load(fileName);
        }

        /// <summary>
        /// options is the control's SaveOptions value and is forwarded without change.
        /// </summary>
        public virtual void Save(System.String fileName, DynamiCubeLib.SaveOptions options)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Save", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.Save(fileName, options);
        }

        /// <summary>
        /// prompt, fromPage and toPage reach the control unchanged, so validating the page range is
        /// left to the control.
        /// </summary>
        public virtual void Print(System.Boolean prompt, System.Int32 fromPage, System.Int32 toPage)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Print", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.Print(prompt, fromPage, toPage);
        }

        public virtual void PrintPreview()
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("PrintPreview", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.PrintPreview();
        }

        /// <summary>
        /// page is forwarded as an Int32 with no range check.
        /// </summary>
        public virtual void PropSheet(System.Int32 page)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("PropSheet", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.PropSheet(page);
        }

        /// <summary>
        /// The four flags are passed in the order they are declared. ExportToHTML below takes the
        /// same parameter list and forwards it the same way.
        /// </summary>
        public virtual void ExportToExcel(System.String fileName, System.Boolean headings, System.Boolean pageFields, System.Boolean totals, System.Boolean formats)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("ExportToExcel", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.ExportToExcel(fileName, headings, pageFields, totals, formats);
        }

        public virtual void ExportToHTML(System.String fileName, System.Boolean headings, System.Boolean pageFields, System.Boolean totals, System.Boolean formats)
        {
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("ExportToHTML", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.ExportToHTML(fileName, headings, pageFields, totals, formats);
        }

        #endregion

        #region "IDCubeEvents"

        /// <summary>
        /// Events whose names Control already uses get an Event suffix; their arguments are the
        /// control's own, not Windows Forms ones.
        /// </summary>
        public event System.EventHandler SelChange;

        public event IDCubeEvents_KeyPressEventHandler KeyPressEvent;

        public event IDCubeEvents_KeyDownEventHandler KeyDownEvent;

        public event IDCubeEvents_KeyUpEventHandler KeyUpEvent;

        public event System.EventHandler ClickEvent;

        public event System.EventHandler DblClick;

        public event IDCubeEvents_MouseDownEventHandler MouseDownEvent;

        public event IDCubeEvents_MouseMoveEventHandler MouseMoveEvent;

        public event IDCubeEvents_MouseUpEventHandler MouseUpEvent;

        public event IDCubeEvents_FetchAttributesEventHandler FetchAttributes;

        public event IDCubeEvents_ErrorEventHandler Error;

        public event System.EventHandler QueryCompleted;

        public event System.EventHandler Pivot;

        public event System.EventHandler Filter;

        public event System.EventHandler LoadCompleted;

        public event System.EventHandler FetchData;

        public event IDCubeEvents_ExpandEventHandler Expand;

        public event IDCubeEvents_LoadProgressEventHandler LoadProgress;

        public event System.EventHandler InvalidFilter;

        /// <summary>
        /// BeforeQuery carries its own argument class, which subscribers receive exactly as the
        /// multicaster passes it.
        /// </summary>
        public event IDCubeEvents_BeforeQueryEventHandler BeforeQuery;

        /// <summary>
        /// Called by the event multicaster; an event with no subscriber is dropped.
        /// </summary>
        internal void RaiseOnSelChange(object sender, System.EventArgs e)
        {
            // The null test skips the call when nobody has subscribed. If a subscriber throws, the
            // exception propagates back to the caller of this method.
            if (SelChange != null) SelChange(sender, e);
        }

        internal void RaiseOnKeyPressEvent(object sender, IDCubeEvents_KeyPressEvent e)
        {
            if (KeyPressEvent != null) KeyPressEvent(sender, e);
        }

        internal void RaiseOnKeyDownEvent(object sender, IDCubeEvents_KeyDownEvent e)
        {
            if (KeyDownEvent != null) KeyDownEvent(sender, e);
        }

        internal void RaiseOnKeyUpEvent(object sender, IDCubeEvents_KeyUpEvent e)
        {
            if (KeyUpEvent != null) KeyUpEvent(sender, e);
        }

        internal void RaiseOnClickEvent(object sender, System.EventArgs e)
        {
            if (ClickEvent != null) ClickEvent(sender, e);
        }

        internal void RaiseOnDblClick(object sender, System.EventArgs e)
        {
            if (DblClick != null) DblClick(sender, e);
        }

        internal void RaiseOnMouseDownEvent(object sender, IDCubeEvents_MouseDownEvent e)
        {
            if (MouseDownEvent != null) MouseDownEvent(sender, e);
        }

        internal void RaiseOnMouseMoveEvent(object sender, IDCubeEvents_MouseMoveEvent e)
        {
            if (MouseMoveEvent != null) MouseMoveEvent(sender, e);
        }

        internal void RaiseOnMouseUpEvent(object sender, IDCubeEvents_MouseUpEvent e)
        {
            if (MouseUpEvent != null) MouseUpEvent(sender, e);
        }

        internal void RaiseOnFetchAttributes(object sender, IDCubeEvents_FetchAttributesEvent e)
        {
            if (FetchAttributes != null) FetchAttributes(sender, e);
        }

        /// <summary>
        /// Error is raised like every other event, so the control's error report reaches code only
        /// if a handler is attached.
        /// </summary>
        internal void RaiseOnError(object sender, IDCubeEvents_ErrorEvent e)
        {
            if (Error != null) Error(sender, e);
        }

        internal void RaiseOnQueryCompleted(object sender, System.EventArgs e)
        {
            if (QueryCompleted != null) QueryCompleted(sender, e);
        }

        internal void RaiseOnPivot(object sender, System.EventArgs e)
        {
            if (Pivot != null) Pivot(sender, e);
        }

        internal void RaiseOnFilter(object sender, System.EventArgs e)
        {
            if (Filter != null) Filter(sender, e);
        }

        internal void RaiseOnLoadCompleted(object sender, System.EventArgs e)
        {
            if (LoadCompleted != null) LoadCompleted(sender, e);
        }

        internal void RaiseOnFetchData(object sender, System.EventArgs e)
        {
            if (FetchData != null) FetchData(sender, e);
        }

        internal void RaiseOnExpand(object sender, IDCubeEvents_ExpandEvent e)
        {
            if (Expand != null) Expand(sender, e);
        }

        internal void RaiseOnLoadProgress(object sender, IDCubeEvents_LoadProgressEvent e)
        {
            if (LoadProgress != null) LoadProgress(sender, e);
        }

        internal void RaiseOnInvalidFilter(object sender, System.EventArgs e)
        {
            if (InvalidFilter != null) InvalidFilter(sender, e);
        }

        /// <summary>
        /// Each RaiseOn* method pairs with one event above and passes sender and e through
        /// untouched. The sender is therefore whatever the multicaster supplies, not necessarily
        /// this wrapper.
        /// </summary>
        internal void RaiseOnBeforeQuery(object sender, IDCubeEvents_BeforeQueryEvent e)
        {
            if (BeforeQuery != null) BeforeQuery(sender, e);
        }

        #endregion
    }
}
