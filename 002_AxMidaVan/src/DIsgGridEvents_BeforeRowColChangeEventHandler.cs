/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeRowColChangeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeRowColChangeEventHandler(object sender, DIsgGridEvents_BeforeRowColChangeEvent e);
}
