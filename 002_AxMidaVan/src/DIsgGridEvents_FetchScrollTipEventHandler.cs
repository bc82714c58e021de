/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchScrollTipEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchScrollTipEventHandler(object sender, DIsgGridEvents_FetchScrollTipEvent e);
}
