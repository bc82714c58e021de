/*
 * Handler signature: an object sender and a DIsgGridEvents_MouseDownEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_MouseDownEventHandler(object sender, DIsgGridEvents_MouseDownEvent e);
}
