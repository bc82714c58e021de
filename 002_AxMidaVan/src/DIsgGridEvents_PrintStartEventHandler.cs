/*
 * Handler signature: an object sender and a DIsgGridEvents_PrintStartEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_PrintStartEventHandler(object sender, DIsgGridEvents_PrintStartEvent e);
}
