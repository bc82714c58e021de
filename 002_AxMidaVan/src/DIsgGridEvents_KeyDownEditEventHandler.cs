/*
 * Handler signature: an object sender and a DIsgGridEvents_KeyDownEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_KeyDownEditEventHandler(object sender, DIsgGridEvents_KeyDownEditEvent e);
}
