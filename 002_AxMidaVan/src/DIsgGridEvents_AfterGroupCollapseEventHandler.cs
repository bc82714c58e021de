/*
 * Handler signature: an object sender and a DIsgGridEvents_AfterGroupCollapseEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_AfterGroupCollapseEventHandler(object sender, DIsgGridEvents_AfterGroupCollapseEvent e);
}
