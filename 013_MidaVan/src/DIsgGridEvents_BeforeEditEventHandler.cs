/*
 * Delegate mirroring DIsgGridEvents.BeforeEdit; KeyASCII is by value, so only Cancel flows back to
 * the caller.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeEditEventHandler(int RowKey, int ColIndex, short KeyASCII, ref bool Cancel);
}
