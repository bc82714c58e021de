/*
 * Handler signature: an object sender and a DIsgGridEvents_KeyDownEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_KeyDownEventHandler(object sender, DIsgGridEvents_KeyDownEvent e);
}
