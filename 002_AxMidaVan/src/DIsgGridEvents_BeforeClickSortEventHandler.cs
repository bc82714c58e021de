/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeClickSortEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeClickSortEventHandler(object sender, DIsgGridEvents_BeforeClickSortEvent e);
}
