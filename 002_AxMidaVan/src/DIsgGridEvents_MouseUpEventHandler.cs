/*
 * Handler signature: an object sender and a DIsgGridEvents_MouseUpEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_MouseUpEventHandler(object sender, DIsgGridEvents_MouseUpEvent e);
}
