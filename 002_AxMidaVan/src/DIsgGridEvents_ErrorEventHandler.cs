/*
 * Handler signature: an object sender and a DIsgGridEvents_ErrorEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_ErrorEventHandler(object sender, DIsgGridEvents_ErrorEvent e);
}
