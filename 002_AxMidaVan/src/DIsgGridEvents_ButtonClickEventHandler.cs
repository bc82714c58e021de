/*
 * Handler signature: an object sender and a DIsgGridEvents_ButtonClickEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ButtonClickEventHandler(object sender, DIsgGridEvents_ButtonClickEvent e);
}
