/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchGroupHeaderDataEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchGroupHeaderDataEventHandler(object sender, DIsgGridEvents_FetchGroupHeaderDataEvent e);
}
