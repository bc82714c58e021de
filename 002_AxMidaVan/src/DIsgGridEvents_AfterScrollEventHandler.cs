/*
 * Handler signature: an object sender and a DIsgGridEvents_AfterScrollEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_AfterScrollEventHandler(object sender, DIsgGridEvents_AfterScrollEvent e);
}
