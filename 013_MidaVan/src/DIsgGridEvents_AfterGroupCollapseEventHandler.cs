/*
 * Delegate mirroring DIsgGridEvents.AfterGroupCollapse, with a short group index and an int row
 * key.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_AfterGroupCollapseEventHandler(short GroupIndex, int RowKey);
}
