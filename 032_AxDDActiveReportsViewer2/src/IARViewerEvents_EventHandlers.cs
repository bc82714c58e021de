/*
 * Declares one delegate type for each viewer event that carries data, each taking a sender and the
 * matching event class defined alongside. Events with no data, such as DblClick or LoadCompleted,
 * have no delegate here because the multicaster raises them with a plain EventArgs.
 */
using DDActiveReportsViewer2;


namespace AxDDActiveReportsViewer2{
	/// <summary>
	/// Handlers of this type may write e.keyCode; the multicaster copies that value back to the
	/// viewer's ref argument.
	/// </summary>
	public delegate void IARViewerEvents_KeyDownEventHandler(object sender, IARViewerEvents_KeyDownEvent e);
	public delegate void IARViewerEvents_KeyPressEventHandler(object sender, IARViewerEvents_KeyPressEvent e);
	public delegate void IARViewerEvents_KeyUpEventHandler(object sender, IARViewerEvents_KeyUpEvent e);
	public delegate void IARViewerEvents_ToolbarClickEventHandler(object sender, IARViewerEvents_ToolbarClickEvent e);
    public delegate void IARViewerEvents__HyperLinkOldEventHandler(object sender, IARViewerEvents__HyperLinkOldEvent e);
    public delegate void IARViewerEvents_TOCClickEventHandler(object sender, IARViewerEvents_TOCClickEvent e);
	public delegate void IARViewerEvents_TOCSelChangeEventHandler(object sender, IARViewerEvents_TOCSelChangeEvent e);
	public delegate void IARViewerEvents_FindProgressEventHandler(object sender, IARViewerEvents_FindProgressEvent e);
	public delegate void IARViewerEvents_MouseOverEventHandler(object sender, IARViewerEvents_MouseOverEvent e);
	/// <summary>
	/// A handler may replace e.link, and that value is what KeyDown-style copy-back returns to the
	/// viewer.
	/// </summary>
	public delegate void IARViewerEvents_hyperLinkEventHandler(object sender, IARViewerEvents_hyperLinkEvent e);
	public delegate void IARViewerEvents_PageModeChangedEventHandler(object sender, IARViewerEvents_PageModeChangedEvent e);
	/// <summary>
	/// Handlers report cancellation by setting e.cancelDisplay, which _ErrorOld returns through its
	/// out parameter.
	/// </summary>
	public delegate void IARViewerEvents__ErrorOldEventHandler(object sender, IARViewerEvents__ErrorOldEvent e);
	public delegate void IARViewerEvents_ErrorEventHandler(object sender, IARViewerEvents_ErrorEvent e);
	public delegate void IARViewerEvents_MouseDownEventHandler(object sender, IARViewerEvents_MouseDownEvent e);
	public delegate void IARViewerEvents_MouseMoveEventHandler(object sender, IARViewerEvents_MouseMoveEvent e);
	public delegate void IARViewerEvents_MouseUpEventHandler(object sender, IARViewerEvents_MouseUpEvent e);
}
