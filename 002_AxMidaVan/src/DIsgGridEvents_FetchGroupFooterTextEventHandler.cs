/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchGroupFooterTextEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchGroupFooterTextEventHandler(object sender, DIsgGridEvents_FetchGroupFooterTextEvent e);
}
