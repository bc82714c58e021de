/*
 * Handler signature: an object sender and a DIsgGridEvents_AfterClickSortEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_AfterClickSortEventHandler(object sender, DIsgGridEvents_AfterClickSortEvent e);
}
