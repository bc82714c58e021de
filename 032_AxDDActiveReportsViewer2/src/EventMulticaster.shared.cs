/*
 * Receives the viewer's event callbacks through the IARViewerEvents interface and forwards each
 * one to the AxARViewer2 given at construction. Each callback packs its arguments into the
 * matching event object, or into a plain EventArgs when it has none. It then passes that object,
 * with the parent as sender, to the parent's Raise method for that event. For ref and out
 * parameters, the value is read back from the event object after the Raise call returns, so a
 * handler's change to that field reaches the caller.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using DDActiveReportsViewer2;

namespace AxDDActiveReportsViewer2
{

/// <summary>
/// ClassInterfaceType.None stops COM from generating a class interface, so COM sees this object
/// only through the interfaces it implements, here the event interface.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
public class AxARViewer2EventMulticaster : DDActiveReportsViewer2.IARViewerEvents
{
	/// <summary>
	/// Set once by the constructor and used as both the target and the sender of every Raise call;
	/// if it is null, every callback throws NullReferenceException.
	/// </summary>
	private AxARViewer2 parent;

	public AxARViewer2EventMulticaster(AxARViewer2 parent)
	{
		this.parent = parent;
	}

	public virtual void MouseDown(short button, short shift, int x, int y)
	{
		IARViewerEvents_MouseDownEvent e= new IARViewerEvents_MouseDownEvent( button, shift, x, y );
		parent.RaiseOnMouseDownEvent(parent, e);
	}

	public virtual void MouseMove(short button, short shift, int x, int y)
	{
		IARViewerEvents_MouseMoveEvent e= new IARViewerEvents_MouseMoveEvent( button, shift, x, y );
		parent.RaiseOnMouseMoveEvent(parent, e);
	}

	public virtual void MouseUp(short button, short shift, int x, int y)
	{
		IARViewerEvents_MouseUpEvent e= new IARViewerEvents_MouseUpEvent( button, shift, x, y );
		parent.RaiseOnMouseUpEvent(parent, e);
	}

	public virtual void DblClick()
	{
		EventArgs e= new EventArgs();
		parent.RaiseOnDblClick(parent, e);

	}

	/// <summary>
	/// keyCode is passed by ref, so handlers can rewrite e.keyCode. For example, a handler that
	/// sets e.keyCode to 0 makes the caller see 0 after this returns.
	/// </summary>
	public virtual void KeyDown(ref short keyCode, short shift)
	{
		IARViewerEvents_KeyDownEvent e= new IARViewerEvents_KeyDownEvent( keyCode, shift );
		parent.RaiseOnKeyDownEvent(parent, e);
		keyCode = e.keyCode;
	}

	/// <summary>
	/// Same round trip as KeyDown: the value a handler leaves in e.keyAscii is written back to the
	/// ref argument.
	/// </summary>
	public virtual void KeyPress(ref short keyAscii)
	{
		IARViewerEvents_KeyPressEvent e= new IARViewerEvents_KeyPressEvent( keyAscii );
		parent.RaiseOnKeyPressEvent(parent, e);
		keyAscii = e.keyAscii;
	}

	public virtual void KeyUp(ref short keyCode, short shift)
	{
		IARViewerEvents_KeyUpEvent e= new IARViewerEvents_KeyUpEvent( keyCode, shift );
		parent.RaiseOnKeyUpEvent(parent, e);
		keyCode = e.keyCode;
	}

	public virtual void ToolbarClick(DDTool tool)
	{
		IARViewerEvents_ToolbarClickEvent e= new IARViewerEvents_ToolbarClickEvent( tool );
		parent.RaiseOnToolbarClick(parent, e);
	}

	public virtual void _HyperLinkOld(short button, string linkText)
	{
		IARViewerEvents__HyperLinkOldEvent e= new IARViewerEvents__HyperLinkOldEvent( button, linkText );
		parent.RaiseOn_HyperLinkOld(parent, e);
	}

	public virtual void LoadCompleted()
	{
		EventArgs e= new EventArgs();
		parent.RaiseOnLoadCompleted(parent, e);

	}

	public virtual void TOCClick(short button, int itemIndex, int flags)
	{
		IARViewerEvents_TOCClickEvent e= new IARViewerEvents_TOCClickEvent( button, itemIndex, flags );
		parent.RaiseOnTOCClick(parent, e);
	}

	public virtual void TOCSelChange(int itemIndex)
	{
		IARViewerEvents_TOCSelChangeEvent e= new IARViewerEvents_TOCSelChangeEvent( itemIndex );
		parent.RaiseOnTOCSelChange(parent, e);
	}

	/// <summary>
	/// An out parameter must be assigned before returning; it takes whatever e.cancelDisplay holds
	/// once the handlers have run.
	/// </summary>
	public virtual void _ErrorOld(short number, string description, int scode, string source, string helpFile, int helpContext, out bool cancelDisplay)
	{
		IARViewerEvents__ErrorOldEvent e= new IARViewerEvents__ErrorOldEvent( number, description, scode, source, helpFile, helpContext );
		parent.RaiseOn_ErrorOld(parent, e);
		cancelDisplay = e.cancelDisplay;
	}

	public virtual void PrintAborted()
	{
		EventArgs e= new EventArgs();
		parent.RaiseOnPrintAborted(parent, e);

	}

	public virtual void FindProgress(FindResults result)
	{
		IARViewerEvents_FindProgressEvent e= new IARViewerEvents_FindProgressEvent( result );
		parent.RaiseOnFindProgress(parent, e);
	}

	public virtual void MouseOver(int pageX, int pageY, string hyperLink)
	{
		IARViewerEvents_MouseOverEvent e= new IARViewerEvents_MouseOverEvent( pageX, pageY, hyperLink );
		parent.RaiseOnMouseOver(parent, e);
	}

	/// <summary>
	/// The link is read back from e.link after the Raise call, so a handler can replace the link
	/// text the caller receives.
	/// </summary>
	public virtual void hyperLink(short button, ref string link)
	{
		IARViewerEvents_hyperLinkEvent e= new IARViewerEvents_hyperLinkEvent( button, link );
		parent.RaiseOnhyperLink(parent, e);
		link = e.link;
	}

	public virtual void ZoomChanged()
	{
		EventArgs e= new EventArgs();
		parent.RaiseOnZoomChanged(parent, e);

	}

	public virtual void PageModeChanged(bool multiplePage)
	{
		IARViewerEvents_PageModeChangedEvent e= new IARViewerEvents_PageModeChangedEvent( multiplePage );
		parent.RaiseOnPageModeChanged(parent, e);
	}

	public virtual void ControlLoaded()
	{
		EventArgs e= new EventArgs();
		parent.RaiseOnControlLoaded(parent, e);

	}

	/// <summary>
	/// Unlike _ErrorOld, there is no copy-back step here; the ReturnBool argument is handed to the
	/// event object unchanged.
	/// </summary>
	public virtual void Error(short number, string description, int scode, string source, string helpFile, int helpContext, ReturnBool cancelDisplay)
	{
		IARViewerEvents_ErrorEvent e= new IARViewerEvents_ErrorEvent( number, description, scode, source, helpFile, helpContext, cancelDisplay );
		parent.RaiseOnError(parent, e);
	}
}

}
