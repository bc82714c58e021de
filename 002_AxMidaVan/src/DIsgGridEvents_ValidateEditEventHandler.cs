/*
 * Handler signature: an object sender and a DIsgGridEvents_ValidateEditEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ValidateEditEventHandler(object sender, DIsgGridEvents_ValidateEditEvent e);
}
