/*
 * Handler signature: an object sender and a DIsgGridEvents_SelChangeEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_SelChangeEventHandler(object sender, DIsgGridEvents_SelChangeEvent e);
}
