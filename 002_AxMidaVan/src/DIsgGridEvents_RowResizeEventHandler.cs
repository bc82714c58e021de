/*
 * Handler signature: an object sender and a DIsgGridEvents_RowResizeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_RowResizeEventHandler(object sender, DIsgGridEvents_RowResizeEvent e);
}
