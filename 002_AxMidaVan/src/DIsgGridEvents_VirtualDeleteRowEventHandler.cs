/*
 * Handler signature: an object sender and a DIsgGridEvents_VirtualDeleteRowEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_VirtualDeleteRowEventHandler(object sender, DIsgGridEvents_VirtualDeleteRowEvent e);
}
