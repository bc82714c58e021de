/*
 * Delegate mirroring DIsgGridEvents.BeforeInsert, with CancelInsert by reference; hidden from COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeInsertEventHandler(ref bool CancelInsert);
}
