/*
 * Delegate mirroring DIsgGridEvents.AfterScroll, taking the old and then the new top row and left
 * column.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_AfterScrollEventHandler(int OldTopRow, int OldLeftCol, int NewTopRow, int NewLeftCol);
}
