/*
 * Handler signature: an object sender and a DIsgGridEvents_GroupByBoxHeaderClickEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_GroupByBoxHeaderClickEventHandler(object sender, DIsgGridEvents_GroupByBoxHeaderClickEvent e);
}
