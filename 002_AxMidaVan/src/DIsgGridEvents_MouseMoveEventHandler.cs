/*
 * Handler signature: an object sender and a DIsgGridEvents_MouseMoveEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_MouseMoveEventHandler(object sender, DIsgGridEvents_MouseMoveEvent e);
}
