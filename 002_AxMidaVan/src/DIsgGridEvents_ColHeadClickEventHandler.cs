/*
 * Handler signature: an object sender and a DIsgGridEvents_ColHeadClickEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ColHeadClickEventHandler(object sender, DIsgGridEvents_ColHeadClickEvent e);
}
