/*
 * Delegate mirroring DIsgGridEvents.BeforeUpdate, with CancelUpdate by reference; hidden from COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeUpdateEventHandler(ref bool CancelUpdate);
}
