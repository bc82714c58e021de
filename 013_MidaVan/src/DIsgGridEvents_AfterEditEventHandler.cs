/*
 * Delegate mirroring DIsgGridEvents.AfterEdit's row key and column index; not exposed to COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_AfterEditEventHandler(int RowKey, int ColIndex);
}
