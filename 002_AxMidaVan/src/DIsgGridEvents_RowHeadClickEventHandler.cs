/*
 * Handler signature: an object sender and a DIsgGridEvents_RowHeadClickEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_RowHeadClickEventHandler(object sender, DIsgGridEvents_RowHeadClickEvent e);
}
