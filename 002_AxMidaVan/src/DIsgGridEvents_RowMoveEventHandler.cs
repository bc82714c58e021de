/*
 * Handler signature: an object sender and a DIsgGridEvents_RowMoveEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_RowMoveEventHandler(object sender, DIsgGridEvents_RowMoveEvent e);
}
