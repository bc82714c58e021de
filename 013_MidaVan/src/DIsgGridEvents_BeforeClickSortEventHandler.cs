/*
 * Delegate mirroring DIsgGridEvents.BeforeClickSort; CancelSort is by reference, so a handler's
 * write goes back.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeClickSortEventHandler(int ColIndex, ref bool CancelSort);
}
