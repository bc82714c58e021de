/*
 * Handler signature: an object sender and a DIsgGridEvents_VirtualWriteDataEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_VirtualWriteDataEventHandler(object sender, DIsgGridEvents_VirtualWriteDataEvent e);
}
