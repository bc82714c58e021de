/*
 * Handler signature: an object sender and a DIsgGridEvents_OLESetDataEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_OLESetDataEventHandler(object sender, DIsgGridEvents_OLESetDataEvent e);
}
