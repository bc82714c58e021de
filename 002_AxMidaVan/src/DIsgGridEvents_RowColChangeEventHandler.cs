/*
 * Handler signature: an object sender and a DIsgGridEvents_RowColChangeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_RowColChangeEventHandler(object sender, DIsgGridEvents_RowColChangeEvent e);
}
