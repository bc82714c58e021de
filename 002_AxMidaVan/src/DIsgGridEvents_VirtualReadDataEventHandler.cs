/*
 * Handler signature: an object sender and a DIsgGridEvents_VirtualReadDataEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_VirtualReadDataEventHandler(object sender, DIsgGridEvents_VirtualReadDataEvent e);
}
