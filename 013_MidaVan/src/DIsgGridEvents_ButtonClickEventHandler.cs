/*
 * Delegate mirroring DIsgGridEvents.ButtonClick: the row key and column index come in, and Cancel
 * is by reference.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_ButtonClickEventHandler(int RowKey, int ColIndex, ref bool Cancel);
}
