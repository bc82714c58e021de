/*
 * Handler signature: an object sender and a DIsgGridEvents_BeforeInsertEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_BeforeInsertEventHandler(object sender, DIsgGridEvents_BeforeInsertEvent e);
}
