/*
 * Handler signature: an object sender and a DIsgGridEvents_ColMoveEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ColMoveEventHandler(object sender, DIsgGridEvents_ColMoveEvent e);
}
