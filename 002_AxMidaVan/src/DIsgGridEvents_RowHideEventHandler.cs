/*
 * Handler signature: an object sender and a DIsgGridEvents_RowHideEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_RowHideEventHandler(object sender, DIsgGridEvents_RowHideEvent e);
}
