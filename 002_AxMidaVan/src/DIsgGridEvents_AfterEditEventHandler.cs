/*
 * Handler signature: an object sender and a DIsgGridEvents_AfterEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_AfterEditEventHandler(object sender, DIsgGridEvents_AfterEditEvent e);
}
