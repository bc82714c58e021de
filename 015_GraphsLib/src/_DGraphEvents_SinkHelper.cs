/*
 * Receives the _DGraphEvents callbacks and relays each one to its matching delegate field, so one
 * object can serve as the COM target for every event of the interface. Each method checks its own
 * delegate and, when none is set, does nothing and returns without error. Parameters passed by ref
 * reach the handler by reference, so any value the handler writes back is seen by whoever raised
 * the event. The internal constructor starts with a zero cookie and every delegate cleared, so
 * handlers take effect only once they are assigned.
 */
namespace GraphsLib {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed partial class _DGraphEvents_SinkHelper : _DGraphEvents {
        
        /// <summary>
        /// Both shorts go to the handler by ref; if it assigns a new value to either, the raiser of
        /// the event receives that value on return.
        /// </summary>
        public void HotHit(ref short a, ref short b) {
            if ((m_HotHitDelegate != null)) {
                m_HotHitDelegate(ref a, ref b);
                return;
            }
        }
        
        public void SDKHit(ref short a) {
            if ((m_SDKHitDelegate != null)) {
                m_SDKHitDelegate(ref a);
                return;
            }
        }
        
        public void SDKPaint() {
            if ((m_SDKPaintDelegate != null)) {
                m_SDKPaintDelegate();
                return;
            }
        }
        
        public void SDKPress(ref short a, ref double b, ref double c, ref double d, ref double e) {
            if ((m_SDKPressDelegate != null)) {
                m_SDKPressDelegate(ref a, ref b, ref c, ref d, ref e);
                return;
            }
        }
        
        public void SDKTrack(ref double a, ref double b, ref double c, ref double d) {
            if ((m_SDKTrackDelegate != null)) {
                m_SDKTrackDelegate(ref a, ref b, ref c, ref d);
                return;
            }
        }
        
        public void ToolHit(ref short a) {
            if ((m_ToolHitDelegate != null)) {
                m_ToolHitDelegate(ref a);
                return;
            }
        }
        
        public void PropertiesSet() {
            if ((m_PropertiesSetDelegate != null)) {
                m_PropertiesSetDelegate();
                return;
            }
        }
        
        /// <summary>
        /// All six values, the four doubles and the two shorts, are passed by ref, so the handler
        /// may rewrite any of them for the raiser.
        /// </summary>
        public void HotTrack(ref double a, ref double b, ref double c, ref double d, ref short e, ref short f) {
            if ((m_HotTrackDelegate != null)) {
                m_HotTrackDelegate(ref a, ref b, ref c, ref d, ref e, ref f);
                return;
            }
        }
        
        public void Click() {
            if ((m_ClickDelegate != null)) {
                m_ClickDelegate();
                return;
            }
        }
        
        public void DblClick() {
            if ((m_DblClickDelegate != null)) {
                m_DblClickDelegate();
                return;
            }
        }
        
        /// <summary>
        /// Only the first value is by ref and can be changed for the raiser; b is a copied short,
        /// so changes the handler makes to it are not returned.
        /// </summary>
        public void KeyDown(ref short a, short b) {
            if ((m_KeyDownDelegate != null)) {
                m_KeyDownDelegate(ref a, b);
                return;
            }
        }
        
        public void KeyPress(ref short a) {
            if ((m_KeyPressDelegate != null)) {
                m_KeyPressDelegate(ref a);
                return;
            }
        }
        
        public void KeyUp(ref short a, short b) {
            if ((m_KeyUpDelegate != null)) {
                m_KeyUpDelegate(ref a, b);
                return;
            }
        }
        
        /// <summary>
        /// The mouse events pass all four values by value, so handlers can read them but cannot
        /// alter them for the raiser.
        /// </summary>
        public void MouseDown(short a, short b, int c, int d) {
            if ((m_MouseDownDelegate != null)) {
                m_MouseDownDelegate(a, b, c, d);
                return;
            }
        }
        
        public void MouseMove(short a, short b, int c, int d) {
            if ((m_MouseMoveDelegate != null)) {
                m_MouseMoveDelegate(a, b, c, d);
                return;
            }
        }
        
        public void MouseUp(short a, short b, int c, int d) {
            if ((m_MouseUpDelegate != null)) {
                m_MouseUpDelegate(a, b, c, d);
                return;
            }
        }
        
        /// <summary>
        /// Zeroing the cookie and clearing each delegate leaves a new helper with no handlers, so
        /// every event method returns without effect until its delegate is set.
        /// </summary>
        internal _DGraphEvents_SinkHelper() {
            this.m_dwCookie = 0;
            m_HotHitDelegate = null;
            m_SDKHitDelegate = null;
            m_SDKPaintDelegate = null;
            m_SDKPressDelegate = null;
            m_SDKTrackDelegate = null;
            m_ToolHitDelegate = null;
            m_PropertiesSetDelegate = null;
            m_HotTrackDelegate = null;
            m_ClickDelegate = null;
            m_DblClickDelegate = null;
            m_KeyDownDelegate = null;
            m_KeyPressDelegate = null;
            m_KeyUpDelegate = null;
            m_MouseDownDelegate = null;
            m_MouseMoveDelegate = null;
            m_MouseUpDelegate = null;
        }
    }
}
