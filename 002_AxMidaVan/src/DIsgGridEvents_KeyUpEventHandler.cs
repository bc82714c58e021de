/*
 * Handler signature: an object sender and a DIsgGridEvents_KeyUpEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_KeyUpEventHandler(object sender, DIsgGridEvents_KeyUpEvent e);
}
