/*
 * Handler signature: an object sender and a DIsgGridEvents_KeyPressEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_KeyPressEditEventHandler(object sender, DIsgGridEvents_KeyPressEditEvent e);
}
