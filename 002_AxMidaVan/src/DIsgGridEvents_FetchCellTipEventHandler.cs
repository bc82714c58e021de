/*
 * Handler signature: an object sender and a DIsgGridEvents_FetchCellTipEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_FetchCellTipEventHandler(object sender, DIsgGridEvents_FetchCellTipEvent e);
}
