/*
 * Handler signature: an object sender and a DIsgGridEvents_ColResizeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ColResizeEventHandler(object sender, DIsgGridEvents_ColResizeEvent e);
}
