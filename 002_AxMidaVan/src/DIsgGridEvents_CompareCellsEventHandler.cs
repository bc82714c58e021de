/*
 * Handler signature: an object sender and a DIsgGridEvents_CompareCellsEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_CompareCellsEventHandler(object sender, DIsgGridEvents_CompareCellsEvent e);
}
