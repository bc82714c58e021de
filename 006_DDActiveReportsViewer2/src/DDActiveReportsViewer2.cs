/*
 * Turns the viewer control's dispatch-based events into .NET delegate calls. The event interface
 * fixes each event's signature, and the add/remove interface and the delegate types mirror those
 * events one for one. The sink class implements the event interface by passing each incoming call
 * to a matching public delegate field. Those fields and the cookie are the sink's only state, and
 * nothing in the class assigns them, so outside code must set a field before its event arrives or
 * that event is dropped. By-reference and out arguments carry a handler's changes back to the
 * caller.
 */
using System;
using System.Runtime.InteropServices;
namespace DDActiveReportsViewer2
{
	/// <summary>
	/// The viewer's event interface, the one whose connection point the event provider looks up by
	/// this IID. Events go by position, so the argument order follows the control.
	/// </summary>
	[ComImport]
	[Guid("00C7C2A2-8B82-11D1-8B57-00A0C98CD92B")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface IARViewerEvents
	{
		/// <summary>
		/// Button and shift are 16-bit and the coordinates 32-bit, so a changed width here would no
		/// longer match the arguments the control sends.
		/// </summary>
		void MouseDown(short button, short shift, int x, int y);
		void MouseMove(short button, short shift, int x, int y);
		void MouseUp(short button, short shift, int x, int y);
		void DblClick();
		/// <summary>
		/// keyCode is by reference, so a handler can overwrite the key, and the new value goes back
		/// to the caller after the call.
		/// </summary>
		void KeyDown(ref short keyCode, short shift);
		void KeyPress(ref short keyAscii);
		void KeyUp(ref short keyCode, short shift);
		void ToolbarClick(DDTool tool);
		void _HyperLinkOld(short button, string linkText);
		void LoadCompleted();
		void TOCClick(short button, int itemIndex, int flags);
		void TOCSelChange(int itemIndex);
		/// <summary>
		/// cancelDisplay is an out argument, so any implementation of this member must assign it
		/// before returning, even when it has nothing to report.
		/// </summary>
		void _ErrorOld(short number, string description, int scode, string source, string helpFile, int helpContext, out bool cancelDisplay);
		void PrintAborted();
		void FindProgress(FindResults result);
		void MouseOver(int pageX, int pageY, string hyperLink);
		/// <summary>
		/// The link string is by reference, so a handler can replace the link text, and the
		/// replacement is what the caller sees afterward.
		/// </summary>
		void hyperLink(short button, ref string link);
		void ZoomChanged();
		void PageModeChanged(bool multiplePage);
		void ControlLoaded();
		/// <summary>
		/// Unlike _ErrorOld, the answer is not an out bool but a ReturnBool object. A handler
		/// replies through that object, and the parameter itself is never reassigned.
		/// </summary>
		void Error(short number, string description, int scode, string source, string helpFile, int helpContext, ReturnBool cancelDisplay);
	}

	/// <summary>
	/// The subscribe and unsubscribe calls the event provider offers, one pair per event.
	/// </summary>
	public interface IARViewerEvents_Event
	{
		void add_MouseDown(IARViewerEvents_MouseDownEventHandler aHandler);
		void remove_MouseDown(IARViewerEvents_MouseDownEventHandler aHandler);
		void add_MouseMove(IARViewerEvents_MouseMoveEventHandler aHandler);
		void remove_MouseMove(IARViewerEvents_MouseMoveEventHandler aHandler);
		void add_MouseUp(IARViewerEvents_MouseUpEventHandler aHandler);
		void remove_MouseUp(IARViewerEvents_MouseUpEventHandler aHandler);
		void add_DblClick(IARViewerEvents_DblClickEventHandler aHandler);
		void remove_DblClick(IARViewerEvents_DblClickEventHandler aHandler);
		void add_KeyDown(IARViewerEvents_KeyDownEventHandler aHandler);
		void remove_KeyDown(IARViewerEvents_KeyDownEventHandler aHandler);
		void add_KeyPress(IARViewerEvents_KeyPressEventHandler aHandler);
		void remove_KeyPress(IARViewerEvents_KeyPressEventHandler aHandler);
		void add_KeyUp(IARViewerEvents_KeyUpEventHandler aHandler);
		void remove_KeyUp(IARViewerEvents_KeyUpEventHandler aHandler);
		void add_ToolbarClick(IARViewerEvents_ToolbarClickEventHandler aHandler);
		void remove_ToolbarClick(IARViewerEvents_ToolbarClickEventHandler aHandler);
		/// <summary>
		/// The double underscore comes from joining the add_ prefix to an event name that already
		/// starts with an underscore; _ErrorOld below follows the same pattern.
		/// </summary>
		void add__HyperLinkOld(IARViewerEvents__HyperLinkOldEventHandler aHandler);
		void remove__HyperLinkOld(IARViewerEvents__HyperLinkOldEventHandler aHandler);
		void add_LoadCompleted(IARViewerEvents_LoadCompletedEventHandler aHandler);
		void remove_LoadCompleted(IARViewerEvents_LoadCompletedEventHandler aHandler);
		void add_TOCClick(IARViewerEvents_TOCClickEventHandler aHandler);
		void remove_TOCClick(IARViewerEvents_TOCClickEventHandler aHandler);
		void add_TOCSelChange(IARViewerEvents_TOCSelChangeEventHandler aHandler);
		void remove_TOCSelChange(IARViewerEvents_TOCSelChangeEventHandler aHandler);
		void add__ErrorOld(IARViewerEvents__ErrorOldEventHandler aHandler);
		void remove__ErrorOld(IARViewerEvents__ErrorOldEventHandler aHandler);
		void add_PrintAborted(IARViewerEvents_PrintAbortedEventHandler aHandler);
		void remove_PrintAborted(IARViewerEvents_PrintAbortedEventHandler aHandler);
		void add_FindProgress(IARViewerEvents_FindProgressEventHandler aHandler);
		void remove_FindProgress(IARViewerEvents_FindProgressEventHandler aHandler);
		void add_MouseOver(IARViewerEvents_MouseOverEventHandler aHandler);
		void remove_MouseOver(IARViewerEvents_MouseOverEventHandler aHandler);
		void add_hyperLink(IARViewerEvents_hyperLinkEventHandler aHandler);
		void remove_hyperLink(IARViewerEvents_hyperLinkEventHandler aHandler);
		void add_ZoomChanged(IARViewerEvents_ZoomChangedEventHandler aHandler);
		void remove_ZoomChanged(IARViewerEvents_ZoomChangedEventHandler aHandler);
		void add_PageModeChanged(IARViewerEvents_PageModeChangedEventHandler aHandler);
		void remove_PageModeChanged(IARViewerEvents_PageModeChangedEventHandler aHandler);
		void add_ControlLoaded(IARViewerEvents_ControlLoadedEventHandler aHandler);
		void remove_ControlLoaded(IARViewerEvents_ControlLoadedEventHandler aHandler);
		void add_Error(IARViewerEvents_ErrorEventHandler aHandler);
		void remove_Error(IARViewerEvents_ErrorEventHandler aHandler);
	}

	/// <summary>
	/// One delegate per event, taking the event's arguments as the control passes them.
	/// </summary>
	public delegate void IARViewerEvents_MouseDownEventHandler(short button, short shift, int x, int y);
	public delegate void IARViewerEvents_MouseMoveEventHandler(short button, short shift, int x, int y);
	public delegate void IARViewerEvents_MouseUpEventHandler(short button, short shift, int x, int y);
	public delegate void IARViewerEvents_DblClickEventHandler();
	/// <summary>
	/// A delegate with a ref parameter must be invoked with ref, so the sink passes its own
	/// by-reference argument straight through, and the handler's write reaches the original caller.
	/// </summary>
	public delegate void IARViewerEvents_KeyDownEventHandler(ref short keyCode, short shift);
	public delegate void IARViewerEvents_KeyPressEventHandler(ref short keyAscii);
	public delegate void IARViewerEvents_KeyUpEventHandler(ref short keyCode, short shift);
	public delegate void IARViewerEvents_ToolbarClickEventHandler(DDTool tool);
	public delegate void IARViewerEvents__HyperLinkOldEventHandler(short button, string linkText);
	public delegate void IARViewerEvents_LoadCompletedEventHandler();
	public delegate void IARViewerEvents_TOCClickEventHandler(short button, int itemIndex, int flags);
	public delegate void IARViewerEvents_TOCSelChangeEventHandler(int itemIndex);
	/// <summary>
	/// With several handlers combined into one delegate, each one writes to the same out location,
	/// so the value from the last handler invoked is what comes back.
	/// </summary>
	public delegate void IARViewerEvents__ErrorOldEventHandler(short number, string description, int scode, string source, string helpFile, int helpContext, out bool cancelDisplay);
	public delegate void IARViewerEvents_PrintAbortedEventHandler();
	/// <summary>
	/// FindResults declares no named members, so every result arrives as a bare numeric value and
	/// has to be compared as a number.
	/// </summary>
	public delegate void IARViewerEvents_FindProgressEventHandler(FindResults result);
	public delegate void IARViewerEvents_MouseOverEventHandler(int pageX, int pageY, string hyperLink);
	public delegate void IARViewerEvents_hyperLinkEventHandler(short button, ref string link);
	public delegate void IARViewerEvents_ZoomChangedEventHandler();
	public delegate void IARViewerEvents_PageModeChangedEventHandler(bool multiplePage);
	public delegate void IARViewerEvents_ControlLoadedEventHandler();
	/// <summary>
	/// cancelDisplay is passed by value as an object reference, so a handler acts on the object it
	/// receives rather than assigning a new one.
	/// </summary>
	public delegate void IARViewerEvents_ErrorEventHandler(short number, string description, int scode, string source, string helpFile, int helpContext, ReturnBool cancelDisplay);

	/// <summary>
	/// A toolbar button of the viewer and the outcome of a find, passed through as the control gives
	/// them; the answer object a handler sets to cancel the control's error display.
	/// </summary>
	public interface DDTool
	{
	}

	public enum FindResults
	{
	}

	public interface ReturnBool
	{
	}

	/// <summary>
	/// One sink per subscribed handler: the provider sets the one delegate it forwards and the cookie
	/// that unadvises it. Events without a handler pass; an out argument is then left false.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IARViewerEvents_SinkHelper : IARViewerEvents
	{
		public int m_dwCookie;
		/// <summary>
		/// Each delegate field starts null and is checked on every call, so a field left unset only
		/// means its event is ignored.
		/// </summary>
		public IARViewerEvents_MouseDownEventHandler m_MouseDownDelegate;
		public IARViewerEvents_MouseMoveEventHandler m_MouseMoveDelegate;
		public IARViewerEvents_MouseUpEventHandler m_MouseUpDelegate;
		public IARViewerEvents_DblClickEventHandler m_DblClickDelegate;
		public IARViewerEvents_KeyDownEventHandler m_KeyDownDelegate;
		public IARViewerEvents_KeyPressEventHandler m_KeyPressDelegate;
		public IARViewerEvents_KeyUpEventHandler m_KeyUpDelegate;
		public IARViewerEvents_ToolbarClickEventHandler m_ToolbarClickDelegate;
		public IARViewerEvents__HyperLinkOldEventHandler m__HyperLinkOldDelegate;
		public IARViewerEvents_LoadCompletedEventHandler m_LoadCompletedDelegate;
		public IARViewerEvents_TOCClickEventHandler m_TOCClickDelegate;
		public IARViewerEvents_TOCSelChangeEventHandler m_TOCSelChangeDelegate;
		public IARViewerEvents__ErrorOldEventHandler m__ErrorOldDelegate;
		public IARViewerEvents_PrintAbortedEventHandler m_PrintAbortedDelegate;
		public IARViewerEvents_FindProgressEventHandler m_FindProgressDelegate;
		public IARViewerEvents_MouseOverEventHandler m_MouseOverDelegate;
		public IARViewerEvents_hyperLinkEventHandler m_hyperLinkDelegate;
		public IARViewerEvents_ZoomChangedEventHandler m_ZoomChangedDelegate;
		public IARViewerEvents_PageModeChangedEventHandler m_PageModeChangedDelegate;
		public IARViewerEvents_ControlLoadedEventHandler m_ControlLoadedDelegate;
		public IARViewerEvents_ErrorEventHandler m_ErrorDelegate;

		/// <summary>
		/// The null check matters because invoking a null delegate throws NullReferenceException,
		/// which would then surface in the control's call instead of the event being skipped.
		/// </summary>
		public void MouseDown(short button, short shift, int x, int y)
		{
			if (m_MouseDownDelegate != null)
				m_MouseDownDelegate(button, shift, x, y);
		}

		public void MouseMove(short button, short shift, int x, int y)
		{
			if (m_MouseMoveDelegate != null)
				m_MouseMoveDelegate(button, shift, x, y);
		}

		public void MouseUp(short button, short shift, int x, int y)
		{
			if (m_MouseUpDelegate != null)
				m_MouseUpDelegate(button, shift, x, y);
		}

		public void DblClick()
		{
			if (m_DblClickDelegate != null)
				m_DblClickDelegate();
		}

		/// <summary>
		/// Example: if the control sends keyCode 65 and the handler sets it to 0, keyCode holds 0
		/// when this method returns; with no handler it stays 65.
		/// </summary>
		public void KeyDown(ref short keyCode, short shift)
		{
			if (m_KeyDownDelegate != null)
				m_KeyDownDelegate(ref keyCode, shift);
		}

		public void KeyPress(ref short keyAscii)
		{
			// Same pass-through as KeyDown: a handler's write to keyAscii is returned, and without
			// a handler the value is left as it came in.
			if (m_KeyPressDelegate != null)
				m_KeyPressDelegate(ref keyAscii);
		}

		public void KeyUp(ref short keyCode, short shift)
		{
			if (m_KeyUpDelegate != null)
				m_KeyUpDelegate(ref keyCode, shift);
		}

		public void ToolbarClick(DDTool tool)
		{
			if (m_ToolbarClickDelegate != null)
				m_ToolbarClickDelegate(tool);
		}

		public void _HyperLinkOld(short button, string linkText)
		{
			if (m__HyperLinkOldDelegate != null)
				m__HyperLinkOldDelegate(button, linkText);
		}

		public void LoadCompleted()
		{
			if (m_LoadCompletedDelegate != null)
				m_LoadCompletedDelegate();
		}

		public void TOCClick(short button, int itemIndex, int flags)
		{
			if (m_TOCClickDelegate != null)
				m_TOCClickDelegate(button, itemIndex, flags);
		}

		public void TOCSelChange(int itemIndex)
		{
			if (m_TOCSelChangeDelegate != null)
				m_TOCSelChangeDelegate(itemIndex);
		}

		public void _ErrorOld(short number, string description, int scode, string source, string helpFile, int helpContext, out bool cancelDisplay)
		{
			// The out argument is assigned before the null check because C# requires it on every
			// path. With no handler the result is false; a handler that sets true replaces it,
			// because the same location is passed on with out.
			cancelDisplay = false;
			if (m__ErrorOldDelegate != null)
				m__ErrorOldDelegate(number, description, scode, source, helpFile, helpContext, out cancelDisplay);
		}

		public void PrintAborted()
		{
			if (m_PrintAbortedDelegate != null)
				m_PrintAbortedDelegate();
		}

		public void FindProgress(FindResults result)
		{
			// The result value is forwarded unchanged; this class never checks or converts it.
			if (m_FindProgressDelegate != null)
				m_FindProgressDelegate(result);
		}

		public void MouseOver(int pageX, int pageY, string hyperLink)
		{
			if (m_MouseOverDelegate != null)
				m_MouseOverDelegate(pageX, pageY, hyperLink);
		}

		public void hyperLink(short button, ref string link)
		{
			// With no handler, link comes back exactly as it arrived; a handler's assignment is
			// what reaches the caller.
			if (m_hyperLinkDelegate != null)
				m_hyperLinkDelegate(button, ref link);
		}

		public void ZoomChanged()
		{
			if (m_ZoomChangedDelegate != null)
				m_ZoomChangedDelegate();
		}

		public void PageModeChanged(bool multiplePage)
		{
			// multiplePage is a plain bool passed by value, so nothing a handler does to it
			// reaches the control.
			if (m_PageModeChangedDelegate != null)
				m_PageModeChangedDelegate(multiplePage);
		}

		public void ControlLoaded()
		{
			if (m_ControlLoadedDelegate != null)
				m_ControlLoadedDelegate();
		}

		public void Error(short number, string description, int scode, string source, string helpFile, int helpContext, ReturnBool cancelDisplay)
		{
			// Unlike _ErrorOld, nothing is assigned here before the call, since cancelDisplay is
			// not an out argument. Without a handler the object is passed to nobody and left as it
			// was.
			if (m_ErrorDelegate != null)
				m_ErrorDelegate(number, description, scode, source, helpFile, helpContext, cancelDisplay);
		}
	}
}
