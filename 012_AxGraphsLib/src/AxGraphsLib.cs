/*
 * Forwards callbacks that arrive through the GraphsLib._DGraphEvents interface to the AxGraph
 * wrapper that owns the sink. For each callback, the arguments are packed into an event object and
 * passed to the parent's matching Raise method, with the parent as sender. Any ref arguments are
 * then copied back out of that object. The event classes are plain holders of public fields, so
 * whatever sits in those fields after the raise call becomes the value the caller gets back. The
 * delegates give each event object a typed handler signature, and AxGraphIndexedProperty routes an
 * indexer through a stored getter and setter pair.
 */
namespace AxGraphsLib
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// With ClassInterfaceType.None no class interface is generated, so COM callers reach this
    /// object only through the _DGraphEvents interface it implements.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxGraphEventMulticaster : GraphsLib._DGraphEvents
    {
        /// <summary>
        /// The wrapper that every callback forwards to, which is also passed as the sender. It is
        /// set once in the constructor and dereferenced by each callback, so it must not be null.
        /// </summary>
        private AxGraph parent;

        public AxGraphEventMulticaster(AxGraph parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// Whatever RaiseOnHotHit leaves in the event object's fields is written back to the
        /// caller. For example, if hitSet arrives as 2 and the object's hitSet is 3 after the call,
        /// the caller receives 3. If nothing touches the fields, the original values go back
        /// unchanged.
        /// </summary>
        public virtual void HotHit(ref short hitSet, ref short hitPoint)
        {
            _DGraphEvents_HotHitEvent _dGraphEvents_HotHitEvent = new _DGraphEvents_HotHitEvent(hitSet, hitPoint);
            this.parent.RaiseOnHotHit(this.parent, _dGraphEvents_HotHitEvent);
            // The copy-back must come after the raise call; done before it, any change made to the
            // event object during the raise would be lost.
            hitSet = _dGraphEvents_HotHitEvent.hitSet;
            hitPoint = _dGraphEvents_HotHitEvent.hitPoint;
        }

        /// <summary>
        /// Same pattern with a single value: hitRegion goes in through the constructor and comes
        /// back from the event object's field.
        /// </summary>
        public virtual void SDKHit(ref short hitRegion)
        {
            _DGraphEvents_SDKHitEvent _dGraphEvents_SDKHitEvent = new _DGraphEvents_SDKHitEvent(hitRegion);
            this.parent.RaiseOnSDKHit(this.parent, _dGraphEvents_SDKHitEvent);
            hitRegion = _dGraphEvents_SDKHitEvent.hitRegion;
        }

        /// <summary>
        /// Callbacks with no parameters pass a fresh EventArgs, so there is nothing to copy back
        /// afterwards.
        /// </summary>
        public virtual void SDKPaint()
        {
            EventArgs e = new EventArgs();
            this.parent.RaiseOnSDKPaintEvent(this.parent, e);
        }

        /// <summary>
        /// All five values, including pressStatus, are returned to the caller, so a change to any
        /// field of the event object during the raise alters what the caller sees.
        /// </summary>
        public virtual void SDKPress(ref short pressStatus, ref double pressX, ref double pressY, ref double pressDataX, ref double pressDataY)
        {
            _DGraphEvents_SDKPressEvent _dGraphEvents_SDKPressEvent = new _DGraphEvents_SDKPressEvent(pressStatus, pressX, pressY, pressDataX, pressDataY);
            this.parent.RaiseOnSDKPress(this.parent, _dGraphEvents_SDKPressEvent);
            pressStatus = _dGraphEvents_SDKPressEvent.pressStatus;
            pressX = _dGraphEvents_SDKPressEvent.pressX;
            pressY = _dGraphEvents_SDKPressEvent.pressY;
            pressDataX = _dGraphEvents_SDKPressEvent.pressDataX;
            pressDataY = _dGraphEvents_SDKPressEvent.pressDataY;
        }

        /// <summary>
        /// Like SDKPress but without a status value; the four doubles are copied back in the order
        /// they were passed.
        /// </summary>
        public virtual void SDKTrack(ref double trackX, ref double trackY, ref double trackDataX, ref double trackDataY)
        {
            _DGraphEvents_SDKTrackEvent _dGraphEvents_SDKTrackEvent = new _DGraphEvents_SDKTrackEvent(trackX, trackY, trackDataX, trackDataY);
            this.parent.RaiseOnSDKTrack(this.parent, _dGraphEvents_SDKTrackEvent);
            trackX = _dGraphEvents_SDKTrackEvent.trackX;
            trackY = _dGraphEvents_SDKTrackEvent.trackY;
            trackDataX = _dGraphEvents_SDKTrackEvent.trackDataX;
            trackDataY = _dGraphEvents_SDKTrackEvent.trackDataY;
        }

        /// <summary>
        /// toolNum makes the round trip through the event object like the other single-value
        /// callbacks.
        /// </summary>
        public virtual void ToolHit(ref short toolNum)
        {
            _DGraphEvents_ToolHitEvent _dGraphEvents_ToolHitEvent = new _DGraphEvents_ToolHitEvent(toolNum);
            this.parent.RaiseOnToolHit(this.parent, _dGraphEvents_ToolHitEvent);
            toolNum = _dGraphEvents_ToolHitEvent.toolNum;
        }

        public virtual void PropertiesSet()
        {
            EventArgs e = new EventArgs();
            this.parent.RaiseOnPropertiesSet(this.parent, e);
        }

        /// <summary>
        /// Carries the track values together with the hit pair, and all six are copied back after
        /// the raise.
        /// </summary>
        public virtual void HotTrack(ref double trackX, ref double trackY, ref double trackDataX, ref double trackDataY, ref short hitSet, ref short hitPoint)
        {
            _DGraphEvents_HotTrackEvent _dGraphEvents_HotTrackEvent = new _DGraphEvents_HotTrackEvent(trackX, trackY, trackDataX, trackDataY, hitSet, hitPoint);
            this.parent.RaiseOnHotTrack(this.parent, _dGraphEvents_HotTrackEvent);
            trackX = _dGraphEvents_HotTrackEvent.trackX;
            trackY = _dGraphEvents_HotTrackEvent.trackY;
            trackDataX = _dGraphEvents_HotTrackEvent.trackDataX;
            trackDataY = _dGraphEvents_HotTrackEvent.trackDataY;
            hitSet = _dGraphEvents_HotTrackEvent.hitSet;
            hitPoint = _dGraphEvents_HotTrackEvent.hitPoint;
        }

        /// <summary>
        /// Click and DblClick forward to separate Raise methods, and each passes its own fresh
        /// EventArgs.
        /// </summary>
        public virtual void Click()
        {
            EventArgs e = new EventArgs();
            this.parent.RaiseOnClickEvent(this.parent, e);
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            this.parent.RaiseOnDblClick(this.parent, e);
        }

        /// <summary>
        /// shift is passed by value, so it is stored in the event object for reading, but a change
        /// to it there is not returned; only keyCode is copied back.
        /// </summary>
        public virtual void KeyDown(ref short keyCode, short shift)
        {
            _DGraphEvents_KeyDownEvent _dGraphEvents_KeyDownEvent = new _DGraphEvents_KeyDownEvent(keyCode, shift);
            this.parent.RaiseOnKeyDownEvent(this.parent, _dGraphEvents_KeyDownEvent);
            keyCode = _dGraphEvents_KeyDownEvent.keyCode;
        }

        /// <summary>
        /// Only keyAscii comes back, so assigning a new value to the event object's keyAscii
        /// replaces the value the caller receives.
        /// </summary>
        public virtual void KeyPress(ref short keyAscii)
        {
            _DGraphEvents_KeyPressEvent _dGraphEvents_KeyPressEvent = new _DGraphEvents_KeyPressEvent(keyAscii);
            this.parent.RaiseOnKeyPressEvent(this.parent, _dGraphEvents_KeyPressEvent);
            keyAscii = _dGraphEvents_KeyPressEvent.keyAscii;
        }

        /// <summary>
        /// Mirrors KeyDown: keyCode makes the round trip and shift is one-way.
        /// </summary>
        public virtual void KeyUp(ref short keyCode, short shift)
        {
            _DGraphEvents_KeyUpEvent _dGraphEvents_KeyUpEvent = new _DGraphEvents_KeyUpEvent(keyCode, shift);
            this.parent.RaiseOnKeyUpEvent(this.parent, _dGraphEvents_KeyUpEvent);
            keyCode = _dGraphEvents_KeyUpEvent.keyCode;
        }

        public virtual void MouseDown(short button, short shift, int x, int y)
        {
            _DGraphEvents_MouseDownEvent e = new _DGraphEvents_MouseDownEvent(button, shift, x, y);
            this.parent.RaiseOnMouseDownEvent(this.parent, e);
        }

        public virtual void MouseMove(short button, short shift, int x, int y)
        {
            _DGraphEvents_MouseMoveEvent e = new _DGraphEvents_MouseMoveEvent(button, shift, x, y);
            this.parent.RaiseOnMouseMoveEvent(this.parent, e);
        }

        public virtual void MouseUp(short button, short shift, int x, int y)
        {
            _DGraphEvents_MouseUpEvent e = new _DGraphEvents_MouseUpEvent(button, shift, x, y);
            this.parent.RaiseOnMouseUpEvent(this.parent, e);
        }
    }

    /// <summary>
    /// Public mutable fields let the sink read each value back after the raise call; the
    /// constructor only copies its arguments.
    /// </summary>
    public class _DGraphEvents_HotHitEvent
    {
        public short hitSet;
        public short hitPoint;

        public _DGraphEvents_HotHitEvent(short hitSet, short hitPoint)
        {
            this.hitSet = hitSet;
            this.hitPoint = hitPoint;
        }
    }

    /// <summary>
    /// Holds the single hitRegion that SDKHit reads back after raising.
    /// </summary>
    public class _DGraphEvents_SDKHitEvent
    {
        public short hitRegion;

        public _DGraphEvents_SDKHitEvent(short hitRegion)
        {
            this.hitRegion = hitRegion;
        }
    }

    /// <summary>
    /// The constructor's parameter order matches the SDKPress callback, and the sink passes its
    /// arguments positionally, so reordering these parameters would silently swap values.
    /// </summary>
    public class _DGraphEvents_SDKPressEvent
    {
        public short pressStatus;
        public double pressX;
        public double pressY;
        public double pressDataX;
        public double pressDataY;

        public _DGraphEvents_SDKPressEvent(short pressStatus, double pressX, double pressY, double pressDataX, double pressDataY)
        {
            this.pressStatus = pressStatus;
            this.pressX = pressX;
            this.pressY = pressY;
            this.pressDataX = pressDataX;
            this.pressDataY = pressDataY;
        }
    }

    /// <summary>
    /// Four doubles, written back by SDKTrack in the same order they are declared here.
    /// </summary>
    public class _DGraphEvents_SDKTrackEvent
    {
        public double trackX;
        public double trackY;
        public double trackDataX;
        public double trackDataY;

        public _DGraphEvents_SDKTrackEvent(double trackX, double trackY, double trackDataX, double trackDataY)
        {
            this.trackX = trackX;
            this.trackY = trackY;
            this.trackDataX = trackDataX;
            this.trackDataY = trackDataY;
        }
    }

    /// <summary>
    /// Holds the single toolNum that ToolHit reads back.
    /// </summary>
    public class _DGraphEvents_ToolHitEvent
    {
        public short toolNum;

        public _DGraphEvents_ToolHitEvent(short toolNum)
        {
            this.toolNum = toolNum;
        }
    }

    /// <summary>
    /// Combines the four track doubles with the two hit shorts; HotTrack copies all six fields
    /// back.
    /// </summary>
    public class _DGraphEvents_HotTrackEvent
    {
        public double trackX;
        public double trackY;
        public double trackDataX;
        public double trackDataY;
        public short hitSet;
        public short hitPoint;

        public _DGraphEvents_HotTrackEvent(double trackX, double trackY, double trackDataX, double trackDataY, short hitSet, short hitPoint)
        {
            this.trackX = trackX;
            this.trackY = trackY;
            this.trackDataX = trackDataX;
            this.trackDataY = trackDataY;
            this.hitSet = hitSet;
            this.hitPoint = hitPoint;
        }
    }

    /// <summary>
    /// shift is kept for handlers to read, but the sink never copies it back to the caller.
    /// </summary>
    public class _DGraphEvents_KeyDownEvent
    {
        public short keyCode;
        public short shift;

        public _DGraphEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    /// <summary>
    /// Holds the single keyAscii that KeyPress reads back.
    /// </summary>
    public class _DGraphEvents_KeyPressEvent
    {
        public short keyAscii;

        public _DGraphEvents_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    /// <summary>
    /// Same shape as the KeyDown event object; only keyCode is read back by KeyUp.
    /// </summary>
    public class _DGraphEvents_KeyUpEvent
    {
        public short keyCode;
        public short shift;

        public _DGraphEvents_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    /// <summary>
    /// The mouse events carry the button and shift state and the pixel position as the control
    /// reports them; the sink copies nothing back.
    /// </summary>
    public class _DGraphEvents_MouseDownEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _DGraphEvents_MouseDownEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    /// Carries the same four values as the MouseDown event object; MouseMove builds one per
    /// callback.
    /// </summary>
    public class _DGraphEvents_MouseMoveEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _DGraphEvents_MouseMoveEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    /// Carries the same four values as the MouseDown event object; MouseUp builds one per callback.
    /// </summary>
    public class _DGraphEvents_MouseUpEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _DGraphEvents_MouseUpEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    /// One indexed property of the control: its default member Item(index) reads and writes
    /// through the wrapper, so the control checks the index as it does for get_X and set_X.
    /// </summary>
    public class AxGraphIndexedProperty<T>
    {
        /// <summary>
        /// Both delegates are captured at construction and never replaced. Each index access calls
        /// them afresh, so nothing is cached between reads.
        /// </summary>
        private readonly Func<short, T> getter;
        private readonly Action<short, T> setter;

        /// <summary>
        /// Internal, so only code in this assembly can build an indexed property; callers outside
        /// the assembly get one from elsewhere and only use the indexer.
        /// </summary>
        internal AxGraphIndexedProperty(Func<short, T> getter, Action<short, T> setter)
        {
            this.getter = getter;
            this.setter = setter;
        }

        /// <summary>
        /// The short index passes through unchanged, and no range check happens here. A null getter
        /// or setter fails only when that accessor is actually used.
        /// </summary>
        public T this[short index]
        {
            get { return getter(index); }
            set { setter(index, value); }
        }
    }

    /// <summary>
    /// Each handler type pairs a sender with one event class. All of them return void, so a handler
    /// changes results only by assigning to the event object's fields, which the sink then copies
    /// back.
    /// </summary>
    public delegate void _DGraphEvents_HotHitEventHandler(object sender, _DGraphEvents_HotHitEvent e);
    public delegate void _DGraphEvents_HotTrackEventHandler(object sender, _DGraphEvents_HotTrackEvent e);
    public delegate void _DGraphEvents_KeyDownEventHandler(object sender, _DGraphEvents_KeyDownEvent e);
    public delegate void _DGraphEvents_KeyPressEventHandler(object sender, _DGraphEvents_KeyPressEvent e);
    public delegate void _DGraphEvents_KeyUpEventHandler(object sender, _DGraphEvents_KeyUpEvent e);
    public delegate void _DGraphEvents_MouseDownEventHandler(object sender, _DGraphEvents_MouseDownEvent e);
    public delegate void _DGraphEvents_MouseMoveEventHandler(object sender, _DGraphEvents_MouseMoveEvent e);
    public delegate void _DGraphEvents_MouseUpEventHandler(object sender, _DGraphEvents_MouseUpEvent e);
    public delegate void _DGraphEvents_SDKHitEventHandler(object sender, _DGraphEvents_SDKHitEvent e);
    public delegate void _DGraphEvents_SDKPressEventHandler(object sender, _DGraphEvents_SDKPressEvent e);
    public delegate void _DGraphEvents_SDKTrackEventHandler(object sender, _DGraphEvents_SDKTrackEvent e);
    public delegate void _DGraphEvents_ToolHitEventHandler(object sender, _DGraphEvents_ToolHitEvent e);
}
