/*
 * Handler signature: an object sender and a DIsgGridEvents_ColHideEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ColHideEventHandler(object sender, DIsgGridEvents_ColHideEvent e);
}
