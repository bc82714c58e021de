namespace GraphsLib {
    using System.Runtime.InteropServices;
    
    
    public sealed partial class _DGraphEvents_SinkHelper {
        
        /// <summary>
        /// The Advise cookie of this sink, kept so the connection can be ended with Unadvise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// One handler slot per event of _DGraphEvents; a null slot lets its event pass unhandled.
        /// </summary>
        public _DGraphEvents_HotHitEventHandler m_HotHitDelegate;
        public _DGraphEvents_SDKHitEventHandler m_SDKHitDelegate;
        public _DGraphEvents_SDKPaintEventHandler m_SDKPaintDelegate;
        public _DGraphEvents_SDKPressEventHandler m_SDKPressDelegate;
        public _DGraphEvents_SDKTrackEventHandler m_SDKTrackDelegate;
        public _DGraphEvents_ToolHitEventHandler m_ToolHitDelegate;
        public _DGraphEvents_PropertiesSetEventHandler m_PropertiesSetDelegate;
        public _DGraphEvents_HotTrackEventHandler m_HotTrackDelegate;
        public _DGraphEvents_ClickEventHandler m_ClickDelegate;
        public _DGraphEvents_DblClickEventHandler m_DblClickDelegate;
        public _DGraphEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _DGraphEvents_KeyPressEventHandler m_KeyPressDelegate;
        public _DGraphEvents_KeyUpEventHandler m_KeyUpDelegate;
        public _DGraphEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _DGraphEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _DGraphEvents_MouseUpEventHandler m_MouseUpDelegate;
    }
    
    /// <summary>
    /// The delegates take the _DGraphEvents arguments in the same order and with the same ref
    /// passing, so a handler's writes reach the control through the sink.
    /// </summary>
    public delegate void _DGraphEvents_HotHitEventHandler(ref short HitSet, ref short HitPoint);
    public delegate void _DGraphEvents_SDKHitEventHandler(ref short HitRegion);
    public delegate void _DGraphEvents_SDKPaintEventHandler();
    public delegate void _DGraphEvents_SDKPressEventHandler(ref short PressStatus, ref double PressX, ref double PressY, ref double PressDataX, ref double PressDataY);
    public delegate void _DGraphEvents_SDKTrackEventHandler(ref double TrackX, ref double TrackY, ref double TrackDataX, ref double TrackDataY);
    public delegate void _DGraphEvents_ToolHitEventHandler(ref short ToolNum);
    public delegate void _DGraphEvents_PropertiesSetEventHandler();
    public delegate void _DGraphEvents_HotTrackEventHandler(ref double TrackX, ref double TrackY, ref double TrackDataX, ref double TrackDataY, ref short HitSet, ref short HitPoint);
    public delegate void _DGraphEvents_ClickEventHandler();
    public delegate void _DGraphEvents_DblClickEventHandler();
    public delegate void _DGraphEvents_KeyDownEventHandler(ref short KeyCode, short Shift);
    public delegate void _DGraphEvents_KeyPressEventHandler(ref short KeyAscii);
    public delegate void _DGraphEvents_KeyUpEventHandler(ref short KeyCode, short Shift);
    public delegate void _DGraphEvents_MouseDownEventHandler(short Button, short Shift, int X, int Y);
    public delegate void _DGraphEvents_MouseMoveEventHandler(short Button, short Shift, int X, int Y);
    public delegate void _DGraphEvents_MouseUpEventHandler(short Button, short Shift, int X, int Y);
}
