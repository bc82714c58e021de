/*
 * Delegate mirroring DIsgGridEvents.BeforeGroupChange; SortOrder, SortType, ShowFooter and Cancel
 * are by reference, so a handler may write each of them back.
 */
namespace MidaVan {
    using System.Runtime.InteropServices;
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void DIsgGridEvents_BeforeGroupChangeEventHandler(sgGroupOperation Operation, int GroupOrColIndex, int NewIndex, ref sgSortOrder SortOrder, ref sgSortType SortType, ref bool ShowFooter, ref bool Cancel);
}
