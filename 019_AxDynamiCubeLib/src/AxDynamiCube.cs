#pragma warning disable 1591

namespace AxDynamiCubeLib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// Event multicaster.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxDCubeEventMulticaster : DynamiCubeLib.IDCubeEvents
    {
        /// <summary>
        /// The wrapper that receives every forwarded event; it is assigned only in the constructor
        /// and is dereferenced on each callback without a null check, so a null parent makes every
        /// callback throw NullReferenceException.
        /// </summary>
        private AxDCube parent;
        
        /// <summary>
        /// Binds this sink to one AxDCube; all events from this instance are reported with that
        /// object as sender.
        /// </summary>
        public AxDCubeEventMulticaster(AxDCube parent)
        {
            this.parent = parent;
        }
        
        /// <summary>
        /// Callbacks without arguments (SelChange, Click, DblClick, QueryCompleted, Pivot, Filter,
        /// LoadCompleted, FetchData, InvalidFilter) each build a new EventArgs per call and forward
        /// it unchanged.
        /// </summary>
        public virtual void SelChange()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnSelChange(parent, e);
        }

        /// <summary>
        /// The ReturnInteger reference is stored as is, not copied, so a handler reading or using
        /// e.keyAscii works on the same object the control passed in.
        /// </summary>
        public virtual void KeyPress(DynamiCubeLib.ReturnInteger keyAscii)
        {
            IDCubeEvents_KeyPressEvent e = new IDCubeEvents_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
        }

        /// <summary>
        /// keyCode is passed through as the same ReturnInteger object, while shift is a short
        /// copied by value into the event.
        /// </summary>
        public virtual void KeyDown(DynamiCubeLib.ReturnInteger keyCode, short shift)
        {
            IDCubeEvents_KeyDownEvent e = new IDCubeEvents_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
        }

        public virtual void KeyUp(DynamiCubeLib.ReturnInteger keyCode, short shift)
        {
            IDCubeEvents_KeyUpEvent e = new IDCubeEvents_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
        }

        public virtual void Click()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnClickEvent(parent, e);
        }

        public virtual void DblClick()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }

        /// <summary>
        /// MouseDown, MouseMove and MouseUp forward the same four values in the same order (button,
        /// shift, x, y); each value is copied, so a handler assigning to e.x or e.button has no
        /// effect on the control.
        /// </summary>
        public virtual void MouseDown(short button, short shift, int x, int y)
        {
            IDCubeEvents_MouseDownEvent e = new IDCubeEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
        }

        public virtual void MouseMove(short button, short shift, int x, int y)
        {
            IDCubeEvents_MouseMoveEvent e = new IDCubeEvents_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
        }

        public virtual void MouseUp(short button, short shift, int x, int y)
        {
            IDCubeEvents_MouseUpEvent e = new IDCubeEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
        }

        /// <summary>
        /// The Attrib object is handed over by reference, so the handler receives the very instance
        /// supplied for the cell being fetched.
        /// </summary>
        public virtual void FetchAttributes(DynamiCubeLib.Attrib cellAttrib)
        {
            IDCubeEvents_FetchAttributesEvent e = new IDCubeEvents_FetchAttributesEvent(cellAttrib);
            parent.RaiseOnFetchAttributes(parent, e);
        }

        /// <summary>
        /// number, scode, source, helpFile and helpContext are copied into the event, and nothing
        /// is read back from them after raising. description and cancelDisplay keep the control's
        /// own ReturnString and ReturnBool instances.
        /// </summary>
        public virtual void Error(short number, DynamiCubeLib.ReturnString description, int scode, string source, string helpFile, int helpContext, DynamiCubeLib.ReturnBool cancelDisplay)
        {
            IDCubeEvents_ErrorEvent e = new IDCubeEvents_ErrorEvent(number, description, scode, source, helpFile, helpContext, cancelDisplay);
            parent.RaiseOnError(parent, e);
        }

        public virtual void QueryCompleted()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnQueryCompleted(parent, e);
        }

        public virtual void Pivot()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnPivot(parent, e);
        }

        public virtual void Filter()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnFilter(parent, e);
        }

        public virtual void LoadCompleted()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnLoadCompleted(parent, e);
        }

        public virtual void FetchData()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnFetchData(parent, e);
        }

        /// <summary>
        /// Both flags are copied by value; the event carries no reference the handler could use to
        /// answer the control.
        /// </summary>
        public virtual void Expand(bool isExpanding, bool isRow)
        {
            IDCubeEvents_ExpandEvent e = new IDCubeEvents_ExpandEvent(isExpanding, isRow);
            parent.RaiseOnExpand(parent, e);
        }

        /// <summary>
        /// recordIndex is copied, while cancelLoad stays the control's ReturnBool instance; nothing
        /// in this method reads the event back after raising.
        /// </summary>
        public virtual void LoadProgress(int recordIndex, DynamiCubeLib.ReturnBool cancelLoad)
        {
            IDCubeEvents_LoadProgressEvent e = new IDCubeEvents_LoadProgressEvent(recordIndex, cancelLoad);
            parent.RaiseOnLoadProgress(parent, e);
        }

        public virtual void InvalidFilter()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnInvalidFilter(parent, e);
        }

        /// <summary>
        /// sql is a ref parameter, so unlike the other callbacks this one can return a changed
        /// value to the control.
        /// </summary>
        public virtual void BeforeQuery(ref string sql)
        {
            IDCubeEvents_BeforeQueryEvent e = new IDCubeEvents_BeforeQueryEvent(sql);
            // Handlers run synchronously here, so any change they make to e.sql is complete before
            // the next line reads it.
            parent.RaiseOnBeforeQuery(parent, e);
            // Copies the possibly edited text back into the ref parameter. If the control passes
            // "SELECT a FROM t" and a handler sets e.sql to "SELECT a FROM t WHERE b = 1", the
            // control gets the second string. If no handler touches it, the original reference
            // comes back unchanged, and a handler that sets null sends null back.
            sql = e.sql;
        }
    }

    /// <summary>
    ///IDCubeEvents_KeyPressEvent
    /// </summary>
    
    public class IDCubeEvents_KeyPressEvent {
        /// <summary>
        /// Same ReturnInteger instance the control passed to KeyPress.
        /// </summary>
        public DynamiCubeLib.ReturnInteger keyAscii;
        public IDCubeEvents_KeyPressEvent(DynamiCubeLib.ReturnInteger keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    /// <summary>
    ///IDCubeEvents_KeyDownEvent
    /// </summary>
    
    public class IDCubeEvents_KeyDownEvent {
        /// <summary>
        /// ReturnInteger from the control, shared with it rather than copied.
        /// </summary>
        public DynamiCubeLib.ReturnInteger keyCode;
        public short shift;
        public IDCubeEvents_KeyDownEvent(DynamiCubeLib.ReturnInteger keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    /// <summary>
    ///IDCubeEvents_KeyUpEvent
    /// </summary>
    
    public class IDCubeEvents_KeyUpEvent {
        /// <summary>
        /// As in KeyDown, this is the control's ReturnInteger instance, and shift is a plain copied
        /// short.
        /// </summary>
        public DynamiCubeLib.ReturnInteger keyCode;
        public short shift;
        public IDCubeEvents_KeyUpEvent(DynamiCubeLib.ReturnInteger keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    /// <summary>
    ///IDCubeEvents_FetchAttributesEvent
    /// </summary>
    
    public class IDCubeEvents_FetchAttributesEvent {
        /// <summary>
        /// Attrib instance for the cell the control is asking about, passed through without
        /// copying.
        /// </summary>
        public DynamiCubeLib.Attrib cellAttrib;
        public IDCubeEvents_FetchAttributesEvent(DynamiCubeLib.Attrib cellAttrib)
        {
            this.cellAttrib = cellAttrib;
        }
    }

    /// <summary>
    ///IDCubeEvents_ExpandEvent
    /// </summary>
    
    public class IDCubeEvents_ExpandEvent {
        /// <summary>
        /// Copied flags from the Expand callback; writing them changes only this event object.
        /// </summary>
        public bool isExpanding;
        public bool isRow;
        public IDCubeEvents_ExpandEvent(bool isExpanding, bool isRow)
        {
            this.isExpanding = isExpanding;
            this.isRow = isRow;
        }
    }

    /// <summary>
    ///IDCubeEvents_LoadProgressEvent
    /// </summary>
    
    public class IDCubeEvents_LoadProgressEvent {
        /// <summary>
        /// Copied record position; cancelLoad below is the shared ReturnBool reference from the
        /// control.
        /// </summary>
        public int recordIndex;
        public DynamiCubeLib.ReturnBool cancelLoad;
        public IDCubeEvents_LoadProgressEvent(int recordIndex, DynamiCubeLib.ReturnBool cancelLoad)
        {
            this.recordIndex = recordIndex;
            this.cancelLoad = cancelLoad;
        }
    }

    /// <summary>
    ///IDCubeEvents_BeforeQueryEvent
    /// </summary>
    
    public class IDCubeEvents_BeforeQueryEvent {
        /// <summary>
        /// The only field read back by the multicaster after the event is raised; its final value
        /// becomes the ref result of BeforeQuery.
        /// </summary>
        public string sql;
        public IDCubeEvents_BeforeQueryEvent(string sql)
        {
            this.sql = sql;
        }
    }

    /// <summary>
    ///IDCubeEvents_ErrorEvent
    /// </summary>
    
    public class IDCubeEvents_ErrorEvent {
        /// <summary>
        /// Fields set once from the Error callback. Of these, only description and cancelDisplay
        /// refer to objects shared with the control; the rest are independent copies.
        /// </summary>
        public short number;
        public DynamiCubeLib.ReturnString description;
        public int scode;
        public string source;
        public string helpFile;
        public int helpContext;
        public DynamiCubeLib.ReturnBool cancelDisplay;
        public IDCubeEvents_ErrorEvent(short number, DynamiCubeLib.ReturnString description, int scode, string source, string helpFile, int helpContext, DynamiCubeLib.ReturnBool cancelDisplay)
        {
            // Assignments follow the parameter order of the Error callback one to one, so the
            // field names match the values the control supplied.
            this.number = number;
            this.description = description;
            this.scode = scode;
            this.source = source;
            this.helpFile = helpFile;
            this.helpContext = helpContext;
            this.cancelDisplay = cancelDisplay;
        }
    }

    /// <summary>
    ///IDCubeEvents_MouseDownEvent
    /// </summary>
    
    public class IDCubeEvents_MouseDownEvent {
        public short button;
        public short shift;
        public int x;
        public int y;
        /// <summary>
        /// Stores the four mouse values exactly as received, with no conversion of the x and y
        /// coordinates.
        /// </summary>
        public IDCubeEvents_MouseDownEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    ///IDCubeEvents_MouseMoveEvent
    /// </summary>
    
    public class IDCubeEvents_MouseMoveEvent {
        public short button;
        public short shift;
        public int x;
        public int y;
        /// <summary>
        /// Identical layout to the MouseDown event; a move reports the same four values in the same
        /// order.
        /// </summary>
        public IDCubeEvents_MouseMoveEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    ///IDCubeEvents_MouseUpEvent
    /// </summary>
    
    public class IDCubeEvents_MouseUpEvent {
        public short button;
        public short shift;
        public int x;
        public int y;
        /// <summary>
        /// Identical layout to the other mouse events, so one handler body can read the same fields
        /// from all three.
        /// </summary>
        public IDCubeEvents_MouseUpEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    ///Represents the method that will handle the BeforeQuery event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_BeforeQueryEventHandler(object sender, IDCubeEvents_BeforeQueryEvent e);

    /// <summary>
    ///Represents the method that will handle the Error event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_ErrorEventHandler(object sender, IDCubeEvents_ErrorEvent e);

    /// <summary>
    ///Represents the method that will handle the Expand event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_ExpandEventHandler(object sender, IDCubeEvents_ExpandEvent e);

    /// <summary>
    ///Represents the method that will handle the FetchAttributes event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_FetchAttributesEventHandler(object sender, IDCubeEvents_FetchAttributesEvent e);

    /// <summary>
    ///Represents the method that will handle the KeyDown event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_KeyDownEventHandler(object sender, IDCubeEvents_KeyDownEvent e);

    /// <summary>
    ///Represents the method that will handle the KeyPress event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_KeyPressEventHandler(object sender, IDCubeEvents_KeyPressEvent e);

    /// <summary>
    ///Represents the method that will handle the KeyUp event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_KeyUpEventHandler(object sender, IDCubeEvents_KeyUpEvent e);

    /// <summary>
    ///Represents the method that will handle the LoadProgress event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_LoadProgressEventHandler(object sender, IDCubeEvents_LoadProgressEvent e);

    /// <summary>
    ///Represents the method that will handle the MouseDown event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_MouseDownEventHandler(object sender, IDCubeEvents_MouseDownEvent e);

    /// <summary>
    ///Represents the method that will handle the MouseMove event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_MouseMoveEventHandler(object sender, IDCubeEvents_MouseMoveEvent e);

    /// <summary>
    ///Represents the method that will handle the MouseUp event of a AxDCube.
    /// </summary>
    public delegate void IDCubeEvents_MouseUpEventHandler(object sender, IDCubeEvents_MouseUpEvent e);
}
#pragma warning restore 1591
