/*
 * Delegate mirroring DIsgGridEvents.BeforeRowColChange, with CancelMove by reference; hidden from
 * COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeRowColChangeEventHandler(ref bool CancelMove);
}
