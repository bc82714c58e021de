/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeUpdateEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeUpdateEventHandler(object sender, DIsgGridEvents_BeforeUpdateEvent e);
}
