/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeEditEventHandler(object sender, DIsgGridEvents_BeforeEditEvent e);
}
