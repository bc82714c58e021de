/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchColumnDataEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchColumnDataEventHandler(object sender, DIsgGridEvents_FetchColumnDataEvent e);
}
