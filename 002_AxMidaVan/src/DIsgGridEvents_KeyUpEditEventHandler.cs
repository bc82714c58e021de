/*
 * Handler signature: an object sender and a DIsgGridEvents_KeyUpEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_KeyUpEditEventHandler(object sender, DIsgGridEvents_KeyUpEditEvent e);
}
