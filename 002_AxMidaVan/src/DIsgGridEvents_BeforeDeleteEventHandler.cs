/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeDeleteEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeDeleteEventHandler(object sender, DIsgGridEvents_BeforeDeleteEvent e);
}
