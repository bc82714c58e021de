/*
 * Parameterless delegate matching DIsgGridEvents.AfterUpdate; ComVisible false keeps it out of
 * COM.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_AfterUpdateEventHandler();
}
