/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchGroupFooterStyleEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchGroupFooterStyleEventHandler(object sender, DIsgGridEvents_FetchGroupFooterStyleEvent e);
}
