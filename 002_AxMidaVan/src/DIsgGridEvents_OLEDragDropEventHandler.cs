/*
 * Handler signature: an object sender and a DIsgGridEvents_OLEDragDropEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_OLEDragDropEventHandler(object sender, DIsgGridEvents_OLEDragDropEvent e);
}
