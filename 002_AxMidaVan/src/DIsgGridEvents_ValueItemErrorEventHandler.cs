/*
 * Handler signature: an object sender and a DIsgGridEvents_ValueItemErrorEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ValueItemErrorEventHandler(object sender, DIsgGridEvents_ValueItemErrorEvent e);
}
