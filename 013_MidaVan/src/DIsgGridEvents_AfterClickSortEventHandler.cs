/*
 * Delegate with the same single int parameter as DIsgGridEvents.AfterClickSort, hidden from COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_AfterClickSortEventHandler(int ColIndex);
}
