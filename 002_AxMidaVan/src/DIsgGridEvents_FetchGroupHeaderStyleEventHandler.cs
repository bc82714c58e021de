/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchGroupHeaderStyleEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchGroupHeaderStyleEventHandler(object sender, DIsgGridEvents_FetchGroupHeaderStyleEvent e);
}
