/*
 * Handler signature: an object sender and a DIsgGridEvents_MouseDownEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_MouseDownEditEventHandler(object sender, DIsgGridEvents_MouseDownEditEvent e);
}
