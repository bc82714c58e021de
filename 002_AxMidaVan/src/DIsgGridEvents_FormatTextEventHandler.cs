/*
 * Handler signature: an object sender and a DIsgGridEvents_FormatTextEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FormatTextEventHandler(object sender, DIsgGridEvents_FormatTextEvent e);
}
