/*
 * Handler signature: an object sender and a DIsgGridEvents_PostMessageEventEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_PostMessageEventEventHandler(object sender, DIsgGridEvents_PostMessageEventEvent e);
}
