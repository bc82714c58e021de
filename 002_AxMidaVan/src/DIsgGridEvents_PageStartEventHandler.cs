/*
 * Handler signature: an object sender and a DIsgGridEvents_PageStartEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_PageStartEventHandler(object sender, DIsgGridEvents_PageStartEvent e);
}
