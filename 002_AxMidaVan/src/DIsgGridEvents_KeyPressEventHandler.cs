/*
 * Handler signature: an object sender and a DIsgGridEvents_KeyPressEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_KeyPressEventHandler(object sender, DIsgGridEvents_KeyPressEvent e);
}
