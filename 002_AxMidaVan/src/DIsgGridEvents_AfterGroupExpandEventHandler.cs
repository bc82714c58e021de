/*
 * Handler signature: an object sender and a DIsgGridEvents_AfterGroupExpandEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_AfterGroupExpandEventHandler(object sender, DIsgGridEvents_AfterGroupExpandEvent e);
}
