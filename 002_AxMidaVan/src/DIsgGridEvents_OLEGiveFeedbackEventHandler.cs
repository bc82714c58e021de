/*
 * Handler signature: an object sender and a DIsgGridEvents_OLEGiveFeedbackEvent argument.
 */
namespace AxMidaVan
{
	public delegate void DIsgGridEvents_OLEGiveFeedbackEventHandler(object sender, DIsgGridEvents_OLEGiveFeedbackEvent e);
}
