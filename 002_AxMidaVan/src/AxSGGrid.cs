/*
 * Exposes the grid's ActiveX control to Windows Forms code as typed .NET properties, each of which
 * forwards a get or set to the control object held in the ocx field. Each accessor first checks
 * that ocx is non-null and otherwise throws InvalidActiveXStateException, naming the property and
 * whether it was a read or a write, so the control must exist before any of these members is used.
 * Colour properties convert between System.Drawing.Color and the control's unsigned colour value
 * through inherited helpers, and the font property goes through the font helpers. Every other
 * value, including enums, collections, strings and plain objects, passes through unchanged. DispId
 * attributes bind each property to its dispatch id, and the designer attributes keep the values
 * out of generated form code.
 */
namespace AxMidaVan
{
    
    public partial class AxSGGrid : AxHostStandIn.AxHost
    {
        
        /// <summary>
        /// Hidden serialization means the designer never writes this property into generated form
        /// code, since the value lives in the running control. DispId 29 is the dispatch id the
        /// property is bound to on the COM side. ComAliasName records that the COM type behind this
        /// Color is an unsigned 32-bit integer.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(29)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color ColorEven {
            // Reads the raw colour from the control and turns it into a Color with the inherited
            // GetColorFromOleColor, so callers never see the unsigned COM value.
            get {
                // The check runs before any COM call. Without it, reading ocx.ColorEven would fail
                // with a NullReferenceException instead of an exception that names the property.
                if ((this.ocx == null))
                {
                    // The exception carries the property name and PropertyGet. A read of ColorEven
                    // before the control exists therefore reports exactly which accessor failed
                    // and in which direction.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColorEven", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return GetColorFromOleColor(this.ocx.ColorEven);
            }
            // Mirrors the getter: the same guard, but the exception reports PropertySet, and the
            // Color travels the other way through GetOleColorFromColor before it is stored on the
            // control.
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColorEven", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ColorEven = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Works like ColorEven but on dispatch id 30. The two colours are separate values on the
        /// control, and this wrapper never writes one when the other is set.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(30)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color ColorOdd {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColorOdd", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The conversion runs on every read because nothing is cached in the wrapper, so
                // each access makes a fresh call to the control.
                return GetColorFromOleColor(this.ocx.ColorOdd);
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColorOdd", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The converted value is handed to the control in a single assignment, with no
                // check of the colour in the wrapper.
                this.ocx.ColorOdd = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Enum-typed properties such as this one pass the MidaVan value straight through without
        /// conversion. C# enums can hold any value of their underlying type, so an undefined value
        /// is forwarded as is and its handling is left to the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(31)]
        public virtual MidaVan.sgResizeAnimation UserResizeAnimate {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserResizeAnimate", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's current enum value directly; no default is supplied when
                // the control holds something unexpected.
                return this.ocx.UserResizeAnimate;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserResizeAnimate", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UserResizeAnimate = value;
            }
        }
        
        /// <summary>
        /// Read-only, with no setter, so assigning Version is a compile-time error rather than a
        /// runtime failure. The string comes from the control exactly as returned.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(32)]
        public virtual string Version {
            get {
                if ((this.ocx == null))
                {
                    // Even this read-only member needs a live control; reading it before creation
                    // throws rather than returning null or an empty string.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Version", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Version;
            }
        }
        
        /// <summary>
        /// Same pass-through pattern as UserResizeAnimate, on dispatch id 33. The wrapper keeps no
        /// copy of the setting, so the control is the only place it lives.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(33)]
        public virtual MidaVan.sgUserResizing UserResizing {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserResizing", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UserResizing;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserResizing", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UserResizing = value;
            }
        }
        
        /// <summary>
        /// The wrapper never compares this value with RowHeightMax; each setter forwards its float
        /// alone. A minimum of 40 with a maximum of 20, for example, reaches the control unchanged,
        /// and any reconciliation is up to the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(34)]
        public virtual float RowHeightMin {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowHeightMin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RowHeightMin;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowHeightMin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The float goes across with no clamping, rounding or unit conversion in this
                // accessor.
                this.ocx.RowHeightMin = value;
            }
        }
        
        /// <summary>
        /// Set independently of RowHeightMin. Updating the pair takes two separate COM calls, and
        /// between them the control holds the new value of one limit and the old value of the
        /// other.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(35)]
        public virtual float RowHeightMax {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowHeightMax", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RowHeightMax;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowHeightMax", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RowHeightMax = value;
            }
        }
        
        /// <summary>
        /// The column limits follow the same rules as the row limits: floats passed through without
        /// clamping, and nothing here keeps the minimum below the maximum.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(36)]
        public virtual float ColWidthMin {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColWidthMin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ColWidthMin;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColWidthMin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ColWidthMin = value;
            }
        }
        
        /// <summary>
        /// Paired with ColWidthMin on the next dispatch id. Setting the two in either order is
        /// allowed by the wrapper, which makes one call per assignment.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(37)]
        public virtual float ColWidthMax {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColWidthMax", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The returned float is whatever the control reports, which may differ from the
                // last value assigned if the control adjusts it.
                return this.ocx.ColWidthMax;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColWidthMax", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ColWidthMax = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 38, with the same guard-then-forward shape as the other
        /// enum properties.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(38)]
        public virtual MidaVan.sgUserRowColDrag UserDragging {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserDragging", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UserDragging;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserDragging", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UserDragging = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 39. The wrapper does not relate it to UserDragging; the
        /// two are independent settings on the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(39)]
        public virtual MidaVan.sgUserRowColHide UserHiding {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserHiding", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UserHiding;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UserHiding", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UserHiding = value;
            }
        }
        
        /// <summary>
        /// A plain boolean pass-through. The wrapper does not batch or defer anything while it is
        /// false; it only stores the flag on the control, and any effect on painting happens inside
        /// the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(40)]
        public virtual bool RedrawEnabled {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedrawEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RedrawEnabled;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedrawEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Assigning the same value again still makes a COM call, because the wrapper does
                // not compare against the current state.
                this.ocx.RedrawEnabled = value;
            }
        }
        
        /// <summary>
        /// The float padding is forwarded as given, so zero or negative values are not rejected by
        /// the wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(41)]
        public virtual float CellPadding {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellPadding", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CellPadding;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellPadding", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellPadding = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 44. Whether it interacts with CellBackColor is decided
        /// by the control, not by this wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(44)]
        public virtual MidaVan.sgCellBkgStyle CellBkgStyle {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellBkgStyle", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CellBkgStyle;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellBkgStyle", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellBkgStyle = value;
            }
        }
        
        /// <summary>
        /// Same Color-to-unsigned conversion as ColorEven, on dispatch id 46, so callers work only
        /// with System.Drawing.Color values.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(46)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color CellBackColor {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellBackColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // GetColorFromOleColor is applied to the raw value on every read.
                return GetColorFromOleColor(this.ocx.CellBackColor);
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellBackColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellBackColor = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// The foreground colour uses the same two-way conversion and the same PropertyGet and
        /// PropertySet guards as the other colour properties.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(47)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color CellForeColor {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellForeColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return GetColorFromOleColor(this.ocx.CellForeColor);
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellForeColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The caller's Color is converted first, then assigned, so the control only ever
                // receives the unsigned form.
                this.ocx.CellForeColor = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Named CtlFont on the .NET side but reads and writes ocx.Font on dispatch id 48.
        /// ComAliasName records the COM type as stdole.IFontDisp.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(48)]
        [System.Runtime.InteropServices.ComAliasName("stdole.IFontDisp")]
        public virtual System.Drawing.Font CtlFont {
            get {
                if ((this.ocx == null))
                {
                    // The guard reports the wrapper name CtlFont rather than the control member
                    // Font, so exception messages use the .NET property name.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlFont", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The control's font crosses COM as an stdole.IFontDisp, so it goes through the
                // AxHost font helpers in both directions.
                return GetFontFromIFont(this.ocx.Font);
            }
            // Before the control is touched, the helper's result is cast to stdole.IFontDisp. A
            // null result passes the cast as null, while a non-null object that does not implement
            // the interface makes the cast throw InvalidCastException.
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlFont", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Font = ((stdole.IFontDisp)(GetIFontFromFont(value)));
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 49. The related colour and line width are separate
        /// properties, each with its own COM call.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(49)]
        public virtual MidaVan.sgFocusRect FocusRect {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FocusRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FocusRect;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FocusRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FocusRect = value;
            }
        }
        
        /// <summary>
        /// Focus rectangle colour, converted through the same pair of colour helpers as the cell
        /// and grid colours.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(50)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color FocusRectColor {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FocusRectColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The Color returned here is rebuilt from the control's value on each read.
                return GetColorFromOleColor(this.ocx.FocusRectColor);
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FocusRectColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FocusRectColor = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// An int forwarded without range checking, so zero or negative widths reach the control
        /// exactly as given.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(51)]
        public virtual int FocusRectLineWidth {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FocusRectLineWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FocusRectLineWidth;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FocusRectLineWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FocusRectLineWidth = value;
            }
        }
        
        /// <summary>
        /// Read-only count fetched from the control on each access. Unlike DataRowCount further
        /// down, it has no setter.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(52)]
        public virtual int RowCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Because the value is not cached, two reads around a change to the grid can
                // return different counts.
                return this.ocx.RowCount;
            }
        }
        
        /// <summary>
        /// Read-only, like RowCount. The column count has no setter at all in this wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(53)]
        public virtual int ColCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ColCount;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 54. Whether navigation wraps is entirely the control's
        /// behaviour; the wrapper only stores the mode.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(54)]
        public virtual MidaVan.sgNavigationWrapMode NavigationWrapMode {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("NavigationWrapMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.NavigationWrapMode;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("NavigationWrapMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.NavigationWrapMode = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 55. Any effect on navigation happens in the control,
        /// not here.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(55)]
        public virtual bool SkipReadOnly {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SkipReadOnly", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SkipReadOnly;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SkipReadOnly", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SkipReadOnly = value;
            }
        }
        
        /// <summary>
        /// Row and Col are writable, and assigning either sends the index to the control unchanged.
        /// The wrapper does no bounds check against RowCount or ColCount.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(58)]
        public virtual int Row {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Row", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Row;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Row", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // A single COM call with the caller's int, so an out-of-range index is passed on
                // rather than rejected here.
                this.ocx.Row = value;
            }
        }
        
        /// <summary>
        /// The column index counterpart of Row, on dispatch id 59, with the same unchecked
        /// forwarding.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(59)]
        public virtual int Col {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Col", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Col;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Col", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Col = value;
            }
        }
        
        /// <summary>
        /// Default column width as a float, forwarded without conversion. The unit is whatever the
        /// control uses.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(60)]
        public virtual float DefaultColWidth {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefaultColWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DefaultColWidth;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefaultColWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DefaultColWidth = value;
            }
        }
        
        /// <summary>
        /// Default row height, forwarded the same way as DefaultColWidth on the next dispatch id.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(61)]
        public virtual float DefaultRowHeight {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefaultRowHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DefaultRowHeight;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefaultRowHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DefaultRowHeight = value;
            }
        }
        
        /// <summary>
        /// Read-only float reporting the control's client width. There is no setter, so the size
        /// cannot be changed through this member.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(62)]
        public virtual float ClientWidth {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClientWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ClientWidth;
            }
        }
        
        /// <summary>
        /// Read-only companion to ClientWidth, fetched fresh from the control on every read.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(63)]
        public virtual float ClientHeight {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClientHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ClientHeight;
            }
        }
        
        /// <summary>
        /// Read-only column index under the mouse as reported by the control. Its value is valid
        /// only while the control exists, like every member here.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(66)]
        public virtual int MouseCol {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MouseCol", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MouseCol;
            }
        }
        
        /// <summary>
        /// Read-only row index under the mouse, the row counterpart of MouseCol.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(67)]
        public virtual int MouseRow {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MouseRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MouseRow;
            }
        }
        
        /// <summary>
        /// Border colour for cells, converted through the same Color and unsigned helpers as the
        /// other colour properties.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(68)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color CellsBorderColor {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellsBorderColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return GetColorFromOleColor(this.ocx.CellsBorderColor);
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellsBorderColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellsBorderColor = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Its dispatch id is 110 even though it sits between ids 68 and 69 in the source. COM
        /// binds by the id in the attribute, so the order of declarations here has no effect.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(110)]
        public virtual bool CellsBorderVisible {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellsBorderVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Boolean returned directly from the control, with no conversion.
                return this.ocx.CellsBorderVisible;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellsBorderVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellsBorderVisible = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 69. The wrapper does not coordinate it with
        /// DataRowCount or Array; each is a separate call.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(69)]
        public virtual MidaVan.sgDataMode DataMode {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DataMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DataMode;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DataMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DataMode = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 70, forwarded with the usual guard.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(70)]
        public virtual bool RowNumbering {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowNumbering", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RowNumbering;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowNumbering", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RowNumbering = value;
            }
        }
        
        /// <summary>
        /// Typed as object, which interop carries as a VARIANT. Whatever the control returns is
        /// handed back unconverted, and any object assigned, including null, is passed on without
        /// checks in the wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(71)]
        public virtual object Value {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Value", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The caller receives the boxed value as the control supplies it and must cast it
                // to the expected type.
                return this.ocx.Value;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Value", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // No type test happens here, so a value the control cannot accept fails inside the
                // COM call rather than in this setter.
                this.ocx.Value = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 72. It is set independently of RowHeightMin and
        /// RowHeightMax.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(72)]
        public virtual bool EqualRowHeight {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EqualRowHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.EqualRowHeight;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EqualRowHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.EqualRowHeight = value;
            }
        }
        
        /// <summary>
        /// Column counterpart of EqualRowHeight on dispatch id 73, forwarded the same way.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(73)]
        public virtual bool EqualColWidth {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EqualColWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.EqualColWidth;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EqualColWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.EqualColWidth = value;
            }
        }

        /// <summary>
        /// Besides being kept out of generated code, this collection is hidden from the property
        /// grid by Browsable(false). The getter returns the collection object from the control and
        /// there is no setter.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(74)]
        public virtual MidaVan.SGColumns Columns
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Columns", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The object is returned as the control supplies it; the wrapper adds no null
                // check on the result.
                return this.ocx.Columns;
            }
        }

        /// <summary>
        /// Hidden from both the designer's generated code and the property grid, like Columns, and
        /// read-only.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.Browsable(false)]
        [System.Runtime.InteropServices.DispId(75)]
        public virtual MidaVan.SGStyles Styles
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Styles", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Styles;
            }
        }
        
        /// <summary>
        /// Unlike Columns and Styles, this collection property is not marked Browsable(false),
        /// though it is still never serialized into form code.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(77)]
        public virtual MidaVan.SGRows Rows {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Rows", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Rows;
            }
        }
        
        /// <summary>
        /// Read-only access to the control's selection object on dispatch id 78. Changes made
        /// through that object go directly to the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(78)]
        public virtual MidaVan.SGSelection Selection {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Selection", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Selection;
            }
        }
        
        /// <summary>
        /// Read-only groups collection, returned as the control gives it, with no setter.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(79)]
        public virtual MidaVan.SGGroups Groups {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Groups", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Groups;
            }
        }
        
        /// <summary>
        /// Read-only collection of style conditions, exposed on dispatch id 80 without any
        /// wrapping.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(80)]
        public virtual MidaVan.SGStyleConditions CellStyleConditions {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellStyleConditions", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CellStyleConditions;
            }
        }
        
        /// <summary>
        /// Unlike RowCount, this count is writable. The int goes to the control unchanged, so the
        /// wrapper does not reject a negative or very large value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(81)]
        public virtual int DataRowCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DataRowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DataRowCount;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DataRowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // A single COM assignment; any resizing of data that follows is done by the
                // control.
                this.ocx.DataRowCount = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 82, with the usual guard on both accessors.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(82)]
        public virtual bool AutoResizeHeadings {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoResizeHeadings", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AutoResizeHeadings;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoResizeHeadings", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AutoResizeHeadings = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through that sets whether the group-by box is shown. Its text is the
        /// separate GroupByBoxText property.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(83)]
        public virtual bool GroupByBoxVisible {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GroupByBoxVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GroupByBoxVisible;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GroupByBoxVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GroupByBoxVisible = value;
            }
        }
        
        /// <summary>
        /// String pass-through. A null or empty string is forwarded as given, since the wrapper
        /// does not check the text.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(84)]
        public virtual string GroupByBoxText {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GroupByBoxText", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GroupByBoxText;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GroupByBoxText", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GroupByBoxText = value;
            }
        }
        
        /// <summary>
        /// Writable index of the top row. The value is forwarded unchecked, so positioning limits
        /// are enforced only by the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(85)]
        public virtual int TopRow {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TopRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.TopRow;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TopRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.TopRow = value;
            }
        }
        
        /// <summary>
        /// Column counterpart of TopRow on dispatch id 86, with the same unchecked forwarding.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(86)]
        public virtual int LeftCol {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LeftCol", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LeftCol;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LeftCol", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LeftCol = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 87. The wrapper performs no sorting itself.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(87)]
        public virtual bool ColumnClickSort {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColumnClickSort", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ColumnClickSort;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColumnClickSort", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ColumnClickSort = value;
            }
        }
        
        /// <summary>
        /// The three Allow flags on dispatch ids 88 to 90 are independent properties. Setting one
        /// never writes the others in this wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(88)]
        public virtual bool AllowEdit {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AllowEdit", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AllowEdit;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AllowEdit", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AllowEdit = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through for deletion, guarded and forwarded like AllowEdit.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(89)]
        public virtual bool AllowDelete {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AllowDelete", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AllowDelete;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AllowDelete", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AllowDelete = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through for adding rows, the last of the three independent Allow flags.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(90)]
        public virtual bool AllowAddNew {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AllowAddNew", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AllowAddNew;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AllowAddNew", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AllowAddNew = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 91. It is stored separately from MultiSelect, and any
        /// interplay between the two is the control's.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(91)]
        public virtual MidaVan.sgSelectionMode SelectionMode {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SelectionMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SelectionMode;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SelectionMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SelectionMode = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 92, forwarded without validation.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(92)]
        public virtual MidaVan.sgMultiSelect MultiSelect {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MultiSelect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MultiSelect;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MultiSelect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MultiSelect = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 93. Any resulting layout is computed by the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(93)]
        public virtual bool FitLastColumn {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FitLastColumn", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FitLastColumn;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FitLastColumn", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FitLastColumn = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 94. The wrapper does not tie it to ColorEven or
        /// ColorOdd; each is written by its own call.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(94)]
        public virtual MidaVan.sgEvenOddStyle EvenOddStyle {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EvenOddStyle", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.EvenOddStyle;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EvenOddStyle", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.EvenOddStyle = value;
            }
        }
        
        /// <summary>
        /// Read-only settings object taken from the control. Changes go through the returned
        /// object, not through a setter here.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(95)]
        public virtual MidaVan.SGPrintSettings PrintSettings {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrintSettings", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PrintSettings;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 96, forwarded with the standard guard.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(96)]
        public virtual bool HeadingWordWrap {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingWordWrap", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HeadingWordWrap;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingWordWrap", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HeadingWordWrap = value;
            }
        }
        
        /// <summary>
        /// Writable count of heading columns. The int is forwarded unchecked, so consistency with
        /// ColCount is not enforced here.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(97)]
        public virtual int HeadingColCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingColCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HeadingColCount;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingColCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HeadingColCount = value;
            }
        }
        
        /// <summary>
        /// Row counterpart of HeadingColCount on dispatch id 98, forwarded the same way.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(98)]
        public virtual int HeadingRowCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingRowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HeadingRowCount;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingRowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HeadingRowCount = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through for cell tips. The delay is the separate CellTipsDelay property.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(99)]
        public virtual MidaVan.sgCellTip CellTips {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellTips", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CellTips;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellTips", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellTips = value;
            }
        }
        
        /// <summary>
        /// Delay as an int, forwarded without conversion or range check. The unit is whatever the
        /// control uses.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(100)]
        public virtual int CellTipsDelay {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellTipsDelay", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CellTipsDelay;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellTipsDelay", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CellTipsDelay = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through for the alignment of the background picture, on dispatch id 101.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(101)]
        public virtual MidaVan.sgPicAlignment BkgPictureAlignment {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BkgPictureAlignment", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BkgPictureAlignment;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BkgPictureAlignment", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BkgPictureAlignment = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through choosing the scroll bars, on dispatch id 102.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(102)]
        public virtual MidaVan.sgScrollBar ScrollBars {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScrollBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScrollBars;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScrollBars", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ScrollBars = value;
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 103. It is independent of ScrollBars in this wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(103)]
        public virtual MidaVan.sgScrollTip ScrollBarTips {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScrollBarTips", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScrollBarTips;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScrollBarTips", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ScrollBarTips = value;
            }
        }
        
        /// <summary>
        /// Boolean pass-through on dispatch id 104. Scrolling behaviour lives entirely in the
        /// control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(104)]
        public virtual bool ScrollBarTrack {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScrollBarTrack", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ScrollBarTrack;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScrollBarTrack", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ScrollBarTrack = value;
            }
        }
        
        /// <summary>
        /// Read-only cell object returned from the control. Callers change the cell through that
        /// object, since there is no setter.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(105)]
        public virtual MidaVan.SGCell CurrentCell {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentCell", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CurrentCell;
            }
        }
        
        /// <summary>
        /// Enum pass-through for the grid line style. Its colour is set separately through
        /// GridLinesColor.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(106)]
        public virtual MidaVan.sgGridLineStyle GridLines {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GridLines", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridLines;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GridLines", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridLines = value;
            }
        }
        
        /// <summary>
        /// Grid line colour, converted in both directions like the other Color properties, on
        /// dispatch id 107.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(107)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        public virtual System.Drawing.Color GridLinesColor {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GridLinesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Converted on each read, so the returned Color always reflects the control's
                // current value.
                return GetColorFromOleColor(this.ocx.GridLinesColor);
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GridLinesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridLinesColor = GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Enum pass-through on dispatch id 108. Any resizing it triggers is done by the control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(108)]
        public virtual MidaVan.sgAutoResize AutoResize {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoResize", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AutoResize;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoResize", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AutoResize = value;
            }
        }
        
        /// <summary>
        /// Writable count of frozen columns, forwarded as given. The wrapper does not compare it
        /// with ColCount.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(109)]
        public virtual int FrozenColCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FrozenColCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FrozenColCount;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FrozenColCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FrozenColCount = value;
            }
        }
        
        /// <summary>
        /// Row counterpart of FrozenColCount. Its dispatch id is 111, since 110 belongs to
        /// CellsBorderVisible declared earlier.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(111)]
        public virtual int FrozenRowCount {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FrozenRowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FrozenRowCount;
            }
            set {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FrozenRowCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FrozenRowCount = value;
            }
        }
        
        /// <summary>
        /// Read-only int from the control, fetched on each read, so it can change as the control is
        /// resized or scrolled.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(112)]
        public virtual int VisibleRows {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VisibleRows", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.VisibleRows;
            }
        }
        
        /// <summary>
        /// Read-only range object taken from the control on dispatch id 113, with no setter in the
        /// wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(113)]
        public virtual MidaVan.SGRange ExportRange {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportRange", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ExportRange;
            }
        }
        
        /// <summary>
        /// Read-only array object taken from the control on dispatch id 114. Like every member
        /// here, it throws if read before the control exists.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(114)]
        public virtual MidaVan.SGArray Array {
            get {
                if ((this.ocx == null))
                {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Array", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Array;
            }
        }
    }
}
