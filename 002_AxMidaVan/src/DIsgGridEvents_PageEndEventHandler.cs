/*
 * Handler signature: an object sender and a DIsgGridEvents_PageEndEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_PageEndEventHandler(object sender, DIsgGridEvents_PageEndEvent e);
}
