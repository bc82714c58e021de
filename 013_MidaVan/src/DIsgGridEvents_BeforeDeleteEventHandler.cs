/*
 * Delegate mirroring DIsgGridEvents.BeforeDelete, with CancelDelete by reference; hidden from COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeDeleteEventHandler(ref bool CancelDelete);
}
