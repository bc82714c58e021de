/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeGroupChangeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeGroupChangeEventHandler(object sender, DIsgGridEvents_BeforeGroupChangeEvent e);
}
