/*
 * Handler signature: an object sender and a DIsgGridEvents_AfterGroupChangeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_AfterGroupChangeEventHandler(object sender, DIsgGridEvents_AfterGroupChangeEvent e);
}
