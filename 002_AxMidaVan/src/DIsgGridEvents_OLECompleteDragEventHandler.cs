/*
 * Handler signature: an object sender and a DIsgGridEvents_OLECompleteDragEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_OLECompleteDragEventHandler(object sender, DIsgGridEvents_OLECompleteDragEvent e);
}
