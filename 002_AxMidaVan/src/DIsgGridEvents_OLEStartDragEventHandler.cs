/*
 * Handler signature: an object sender and a DIsgGridEvents_OLEStartDragEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_OLEStartDragEventHandler(object sender, DIsgGridEvents_OLEStartDragEvent e);
}
