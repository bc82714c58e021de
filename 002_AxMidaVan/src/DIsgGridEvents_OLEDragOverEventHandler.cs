/*
 * Handler signature: an object sender and a DIsgGridEvents_OLEDragOverEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_OLEDragOverEventHandler(object sender, DIsgGridEvents_OLEDragOverEvent e);
}
