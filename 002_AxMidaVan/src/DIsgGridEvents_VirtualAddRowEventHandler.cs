/*
 * Handler signature: an object sender and a DIsgGridEvents_VirtualAddRowEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_VirtualAddRowEventHandler(object sender, DIsgGridEvents_VirtualAddRowEvent e);
}
