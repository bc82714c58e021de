/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchCellStyleEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchCellStyleEventHandler(object sender, DIsgGridEvents_FetchCellStyleEvent e);
}
