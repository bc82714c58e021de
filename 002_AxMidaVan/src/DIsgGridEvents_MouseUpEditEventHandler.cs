/*
 * Handler signature: an object sender and a DIsgGridEvents_MouseUpEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_MouseUpEditEventHandler(object sender, DIsgGridEvents_MouseUpEditEvent e);
}
