/*
 * Hosts one dashboard for editing or, when the controller is not in design mode, for read-only
 * viewing with a trimmed menu. In design mode a message filter (MouseEventHook) feeds the work
 * surface's mouse input into four hook handlers, which use the mouseMoveMode state to choose
 * between rubber-band selection, dragging and resizing the selected components, snapping positions
 * to the dashboard grid. Selection is kept on each component's Selected flag: after changing any
 * flag, UpdateSelectedDashboardComponents must run to rebuild selectedDashboardComponents and
 * refresh the property grid and component combo. Menu handlers add, copy, paste, delete and
 * reorder components through the DashboardController. Every open, new and close path first goes
 * through CheckForChanges, so unsaved edits can be saved or the action abandoned.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using SEQUEL.Dashboard.Components;
using System.IO;
using System.Windows.Forms;
using System.Reflection;

namespace SEQUEL.Dashboard
{

	public partial class frmDesign : Form
	{
		/// <summary>
		/// Rebuilt from the Selected flags by UpdateSelectedDashboardComponents, which assigns a
		/// new list each time instead of clearing this one. Drag, resize, handle drawing and the
		/// context-menu commands all work from it.
		/// </summary>
		internal List<SEQUEL.Dashboard.Components.BaseComponent> selectedDashboardComponents = new List<SEQUEL.Dashboard.Components.BaseComponent>();
		/// <summary>
		/// The _mouseStartPoint value at the moment of Copy. Paste shifts the copies by the
		/// distance from this point to the mouse position of the last click.
		/// </summary>
		private Point clipboardCopyMousePosition = new Point();
		/// <summary>
		/// Holds the objects returned by each selected component's Copy(). Nothing here is on the
		/// dashboard; paste builds new components from these through copyComponent.
		/// </summary>
		private List<SEQUEL.Dashboard.Components.BaseComponent> clipboardDashboardComponents = new List<SEQUEL.Dashboard.Components.BaseComponent>();
		internal DashboardController Controller { get; set; }
		/// <summary>
		/// Set by a mouse-down that starts a drag or resize. The first move or resize step sees it,
		/// seeds the *_dragtmp fields from the component's current geometry, then clears it.
		/// </summary>
		bool _startDrag = false;

		/// <summary>
		/// Stays null outside design mode, so in read-only mode none of the hook handlers ever run.
		/// </summary>
		MouseEventHook mouseHook = null;

		/// <summary>
		/// Work-surface client coordinates of the last right click on empty canvas. The Insert
		/// items of the workspace context menu place their new component here.
		/// </summary>
		int ContextMenuX;
		int ContextMenuY;

		public frmDesign(DashboardController Controller)
		{
			// Kept before InitializeComponent: the layout it performs can already resize the work
			// surface, whose handlers read the controller.
			this.Controller = Controller;
			// Only design mode gets the mouse hook and the dotted pen used to draw the rubber-band
			// rectangle.
			if (Controller.DesignMode)
			{
				// hook the mouse so components can be moved and resized on the work surface
				mouseHook = new MouseEventHook();
				mouseHook.MouseMoveHook += new MouseMoveHookEvent(mouseHook_MouseMoveHook);
				mouseHook.MouseDownHook += new MouseDownHookEvent(mouseHook_MouseDownHook);
				mouseHook.MouseLeftButtonUpHook += new MouseLeftButtonUpHookEvent(mouseHook_MouseLeftButtonUpHook);
				mouseHook.MouseRightButtonUpHook += new MouseRightButtonUpHookEvent(mouseHook_MouseRightButtonUpHook);
				// A message filter sees mouse messages for every window on the UI thread, which is
				// why each hook handler first checks that this form is the active one.
				Application.AddMessageFilter(mouseHook);
				_mouseSelectionPen = new Pen(Color.Black);
				_mouseSelectionPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
			}

			InitializeComponent();

			// Read-only mode hides the editing menus. Design mode shows the properties toggle and
			// picks between the repository and PC/System i open and save items.
			if (!Controller.DesignMode)
			{
				SetUiForReadOnly();
			}
			else
			{
				ShowPropertiesToolStripMenuItem.Visible = true;
				propertiesToolStripMenuItem.Visible = true;
				// In repository mode the repository Open/Save As items replace the PC/System i
				// ones, and browser preview and system change are hidden.
				bool repository = Controller.RepositoryMode;
				saveAsToolStripMenuItem.Visible = !repository;
				saveToRepositoryToolStripMenuItem.Visible = repository;
				openToolStripMenuItem.Visible = !repository;
				openRepositoryToolStripMenuItem.Visible = repository;
				previewInBrowserToolStripMenuItem.Visible = !repository;
				tsChangeSystemMenu.Visible = !repository;
			}

			// double-buffer the work surface to avoid flicker
			typeof(Panel).InvokeMember("DoubleBuffered", BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.SetProperty, null, PnlWorkSurface, new object[] { true });
		}

		/// <summary>
		/// Closing is cancelled when the user cancels the save prompt or the save fails. Otherwise
		/// the property grid is disposed and the controller is told the dashboard is closing.
		/// </summary>
		private void frmDesign_FormClosing(object sender, FormClosingEventArgs e)
		{
			if (!CheckForChanges())
			{
				e.Cancel = true;
				return;
			}
			propertyGrid.Dispose();
			Controller.DashboardClosing();
		}

		/// <summary>
		/// Leaves only Refresh Data, Reprompt All and Exit under File, plus Contents and Index
		/// under Help. The Insert, Hidden Data and Options menus are hidden as a whole.
		/// </summary>
		private void SetUiForReadOnly()
		{
			// file menu: only refresh, reprompt and exit remain
			fileToolStripMenuItem.Visible = true;
			newToolStripMenuItem.Visible = false;
			openToolStripMenuItem.Visible = false;
			openRepositoryToolStripMenuItem.Visible = false;
			pcFileToolStripMenuItem.Visible = false;
			systemIObjectToolStripMenuItem.Visible = false;
			saveToolStripMenuItem.Visible = false;
			saveAsToolStripMenuItem.Visible = false;
			saveToRepositoryToolStripMenuItem.Visible = false;
			pCFileToolStripMenuItem1.Visible = false;
			systemIObjectToolStripMenuItem1.Visible = false;
			previewInBrowserToolStripMenuItem.Visible = false;
			toolStripMenuItem2.Visible = false;
			propertiesToolStripMenuItem.Visible = false;
			tsChangeSystemMenu.Visible = false;
			tsSequelResultsModeMenu.Visible = false;
			refreshDataToolStripMenuItem.Visible = true;
			repromptAllToolStripMenuItem.Visible = true;
			toolStripMenuItem1.Visible = true;
			exitToolStripMenuItem.Visible = true;
			previewInBrowserToolStripMenuItem.Visible = false;

			// insert menu
			insertToolStripMenuItem.Visible = false;
			sequelObjectToolStripMenuItem.Visible = false;
			graphicToolStripMenuItem.Visible = false;
			textToolStripMenuItem.Visible = false;
			webPageToolStripMenuItem.Visible = false;
			ActionButtonToolStripMenuItem.Visible = false;
			gaugeToolStripMenuItem.Visible = false;

			// hidden data and options menus
			hiddenDataToolStripMenuItem.Visible = false;
			noHiddenDataMenuItem.Visible = false;
			optionsToolStripMenuItem.Visible = false;
			snapToGridToolStripMenuItem.Visible = false;
			gridSpacingToolStripMenuItem.Visible = false;

			// help menu
			helpToolStripMenuItem.Visible = true;
			contentsToolStripMenuItem.Visible = true;
			indexToolStripMenuItem.Visible = true;
			webCompatibilityToolStripMenuItem.Visible = false;

			// no properties panel
			ShowPropertiesToolStripMenuItem.Visible = false;
			// Collapsing Panel2 removes the property grid and gives the whole split container to
			// the work surface.
			splitContainer.Panel2Collapsed = true;
		}

		#region "MOUSE"

		/// <summary>
		/// Read and written through the mouseMoveMode property so that its SelectingGridCells lock
		/// is enforced.
		/// </summary>
		EnumMouseMoveMode _mouseMoveMode = EnumMouseMoveMode.Nothing;
		internal enum EnumMouseMoveMode
		{
			Nothing,
			Resizing,
			Dragging,
			Selecting,
			/// <summary>
			/// Set while a menu drop-down is open or the splitter is being dragged, so the hook
			/// handlers let mouse messages through.
			/// </summary>
			Ignore,
			/// <summary>
			/// Set by Sequel Results Mode. The property setter refuses to leave it except through
			/// Reset, and all hook handlers pass messages through while it is set.
			/// </summary>
			SelectingGridCells,
			Reset
		}

		enum EnumDirection
		{
			N, S, E, W, NE, NW, SE, SW
		}

		/// <summary>
		/// Chosen by mouseOverAnyDragZone from the handle band under the pointer, and read by
		/// ResizeSelectedControls to decide which edges move.
		/// </summary>
		EnumDirection _mouseResizeDirection = EnumDirection.N;

		internal EnumMouseMoveMode mouseMoveMode
		{
			get
			{
				return _mouseMoveMode;
			}
			set
			{
				// Reset first drops the mode to Nothing so the SelectingGridCells check below no
				// longer blocks it. The value stored afterwards is Reset itself, which the
				// handlers treat like any mode other than Ignore or SelectingGridCells until the
				// next assignment.
				if (value == EnumMouseMoveMode.Reset)
				{
					_mouseMoveMode = EnumMouseMoveMode.Nothing;
				}
				if (_mouseMoveMode == EnumMouseMoveMode.SelectingGridCells)
				{
					// only menu item can reset this!
					return;
				}
				_mouseMoveMode = value;
			}

		}
		/// <summary>
		/// Last pointer position in work-surface client coordinates. Move and resize steps
		/// overwrite it, so each step applies only the delta since the previous one. Copy and paste
		/// also use it as their anchor.
		/// </summary>
		Point _mouseStartPoint = new Point();
		/// <summary>
		/// Control whose handle band the pointer is in, or null. A Resizing move does nothing while
		/// this is null.
		/// </summary>
		Control _resizeControl;
		/// <summary>
		/// Empty when no rubber band is active. PnlWorkSurface_Paint draws it when it is not empty.
		/// </summary>
		Rectangle _mouseSelectionRectangle = Rectangle.Empty;
		Pen _mouseSelectionPen;
		/// <summary>
		/// Thickness in pixels of the hit bands around each selected component. For a 120x20
		/// component at (40,60), the north band is the rectangle (34,54) with size 132x6.
		/// </summary>
		const int DRAG_HANDLE_SIZE = 6;

		/// <summary>
		/// Ends a drag, resize or rubber band. With a rubber band, every counted component whose
		/// ClientRectangle touches it has its Selected flag toggled, not set, so shift-extending a
		/// rubber band over an already selected component deselects it.
		/// </summary>
		private void mouseHook_MouseLeftButtonUpHook(ref bool cancel)
		{
			if (Form.ActiveForm != this)
			{
				// Messages meant for other forms pass through untouched.
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.Ignore)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.SelectingGridCells)
			{
				cancel = false;
				return;
			}

			// Each counted component is invalidated so handles drawn during the gesture are
			// repainted away.
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				if (ComponentVisible(comp))
				{
					comp.UiComponent.Invalidate();
					if (mouseMoveMode == EnumMouseMoveMode.Selecting && _mouseSelectionRectangle != Rectangle.Empty)
					{
						if (_mouseSelectionRectangle.Contains(comp.ClientRectangle) || _mouseSelectionRectangle.IntersectsWith(comp.ClientRectangle))
						{
							comp.Selected = !comp.Selected;
							UpdateSelectedDashboardComponents();
						}
					}
				}
			}

			// Clears the gesture state for every button-up, whatever mode was active.
			mouseMoveMode = EnumMouseMoveMode.Nothing;
			_resizeControl = null;
			_mouseSelectionRectangle = Rectangle.Empty;
			PnlWorkSurface.Invalidate();
		}

		/// <summary>
		/// Chooses a context menu. Selection was already updated by the mouse-down that came before
		/// this button-up, so the component menu acts on that selection.
		/// </summary>
		private void mouseHook_MouseRightButtonUpHook(ref bool cancel)
		{
			if (Form.ActiveForm != this)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.Ignore)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.SelectingGridCells)
			{
				cancel = false;
				return;
			}

			// Hidden child controls count as empty canvas, the same rule the mouse-down handler
			// uses.
			Point pt = this.PnlWorkSurface.PointToClient(Cursor.Position);
			Control ControlUnderMouse = this.PnlWorkSurface.GetChildAtPoint(pt);
			if (ControlUnderMouse != null)
			{
				if (!ControlUnderMouse.Visible)
				{
					ControlUnderMouse = null;
				}
			}
			if (ControlUnderMouse == null)
			{
				// right-mouse on the canvas
				ContextMenuX = pt.X;
				// Saved for the context menu's Insert items, which place the new component at the
				// click point.
				ContextMenuY = pt.Y;
				contextMenuWorkspace.Show(Cursor.Position);
				return;
			}

			// still here? right-mouse on a component
			contextMenuOnComponent.Show(Cursor.Position);

		}

		/// <summary>
		/// Order matters: early outs, then handle hit test, then component hit test, then empty
		/// canvas. A handle that overlaps a neighbouring component therefore starts a resize, not a
		/// drag of the neighbour.
		/// </summary>
		private void mouseHook_MouseDownHook(ref bool cancel)
		{
			if (Form.ActiveForm != this)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.Ignore)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.SelectingGridCells)
			{
				cancel = false;
				return;
			}

			Point pt = this.PnlWorkSurface.PointToClient(Cursor.Position);

			// prevent dragging the panel
			if (pt.X + this.PnlWorkSurface.Left >= splitContainer.Panel2.Left)
			{
				// Points at or beyond the left edge of the properties panel pass through, so the
				// splitter and property grid still get their clicks.
				cancel = false;
				return;
			}
			// Clicks outside the work surface's client area are not handled here.
			Rectangle wp = PnlWorkSurface.ClientRectangle;
			if (!wp.Contains(pt))
			{
				cancel = false;
				return;
			}

			// ignore if context menu is visible
			if (contextMenuOnComponent.Visible)
			{
				cancel = false;
				return;
			}

			// Recorded for every button before any mode is chosen. This is what lets a right click
			// set the paste destination.
			_mouseStartPoint = pt;

			// are we over a panel handle?

			if (mouseOverAnyDragZone(pt, true) && Control.MouseButtons == MouseButtons.Left)
			{
				// mouseOverAnyDragZone has already set _resizeControl and _mouseResizeDirection.
				// Setting cancel swallows the click so the component control never receives it.
				mouseMoveMode = EnumMouseMoveMode.Resizing;
				_startDrag = true;
				cancel = true;
				return;
			}

			Control ControlUnderMouse = this.PnlWorkSurface.GetChildAtPoint(pt);
			if (ControlUnderMouse != null)
			{
				if (!ControlUnderMouse.Visible)
				{
					ControlUnderMouse = null;
				}
			}
			// An exact comparison, so Shift held together with Ctrl or Alt counts as no Shift.
			bool SHIFT_Key_Down = false;
			if (Control.ModifierKeys == Keys.Shift)
			{
				SHIFT_Key_Down = true;
			}
			if (ControlUnderMouse != null)
			{
				// Swallows the click so the component's own control does not react to it in design
				// mode.
				cancel = true;
				// we are over a component
				if (SHIFT_Key_Down)
				{
					// add to selected list
					foreach (BaseComponent comp in Controller.DashboardObject.Components)
					{
						if (comp.UiComponent == ControlUnderMouse)
						{
							// Shift-clicking a selected component deselects it and starts no drag.
							// Shift-clicking an unselected one adds it, and with the left button
							// it starts a drag of the whole selection.
							if (comp.Selected)
							{
								comp.Selected = false;
								break;
							}
							comp.Selected = true;
							if (Control.MouseButtons != MouseButtons.Left)
							{
								break;
							}
							mouseMoveMode = EnumMouseMoveMode.Dragging;
							_startDrag = true;
							break;
						}
					}
				}
				else
				{
					foreach (BaseComponent comp in Controller.DashboardObject.Components)
					{
						if (comp.UiComponent == ControlUnderMouse)
						{
							// Clicking a component that is already selected keeps the
							// multi-selection, so the whole group can be dragged. Otherwise the
							// selection is replaced by this one component.
							if (comp.Selected)
							{
								break;
							}
							UnselectAllComponents();
							comp.Selected = true;
						}
					}
					// A drag starts with the left button whether or not the selection changed.
					if (Control.MouseButtons == MouseButtons.Left)
					{
						mouseMoveMode = EnumMouseMoveMode.Dragging;
						_startDrag = true;
					}
				}
			}
			else
			{
				if (!SHIFT_Key_Down)
				{
					// A plain click on empty canvas clears the selection. A shift-click keeps it,
					// and the rubber band then toggles more components.
					UnselectAllComponents();
					UpdateSelectedDashboardComponents();
				}
				if (Control.MouseButtons == MouseButtons.Left)
				{
					mouseMoveMode = EnumMouseMoveMode.Selecting;
				}
			}
			PnlWorkSurface.Invalidate();
			UpdateSelectedDashboardComponents();
		}


		/// <summary>
		/// Updates the cursor while hovering and drives the active gesture while the left button is
		/// held. Returning cancel true swallows the move so components do not see it.
		/// </summary>
		private void mouseHook_MouseMoveHook(ref bool cancel)
		{
			if (Form.ActiveForm != this)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.Ignore)
			{
				cancel = false;
				return;
			}
			if (mouseMoveMode == EnumMouseMoveMode.SelectingGridCells)
			{
				cancel = false;
				return;
			}

			if (Form.ActiveForm == this)
			{
				Point pt = this.PnlWorkSurface.PointToClient(Cursor.Position);
				Control ControlUnderMouse = this.PnlWorkSurface.GetChildAtPoint(pt);
				if (ControlUnderMouse != null)
				{
					if (!ControlUnderMouse.Visible)
					{
						ControlUnderMouse = null;
					}
				}

				if (!PnlWorkSurface.ClientRectangle.Contains(pt))
				{
					// Outside the surface the cursor goes back to default and the message passes
					// on.
					this.Cursor = Cursors.Default;
					cancel = false;
					return;
				}

				if (Control.MouseButtons == MouseButtons.None)
				{
					// With no button down, any leftover gesture mode is cleared, including a
					// stored Reset.
					mouseMoveMode = EnumMouseMoveMode.Nothing;
					// just hovering
					if (mouseOverAnyDragZone(pt, false))
					{
						// mouseOverAnyDragZone has already set the resize cursor and direction for
						// the hovered handle.
						cancel = true;
						return;
					}

					if (ControlUnderMouse != null)
					{
						cancel = true;
						this.Cursor = Cursors.SizeAll;
						return;
					}

					this.Cursor = Cursors.Default;
					cancel = false;
					return;
				}

				if (Control.MouseButtons == MouseButtons.Left)
				{
					switch (mouseMoveMode)
					{
						case EnumMouseMoveMode.Resizing:
							if (_resizeControl != null)
							{
								// A Resizing mode with no handle under the start point does
								// nothing.
								ResizeSelectedControls(pt);
							}
							break;
						case EnumMouseMoveMode.Dragging:
							// move a control
							MoveSelectedControls(pt);
							PnlWorkSurface.Invalidate();
							break;
						case EnumMouseMoveMode.Selecting:
							PnlWorkSurface.CreateGraphics();
							Point startpt = _mouseStartPoint;
							Point endpt = pt;
							// Normalises to a positive size whichever way the mouse went. For
							// example, start (50,80) and current (20,100) give the rectangle
							// (20,80) with size 30x20.
							_mouseSelectionRectangle = new Rectangle(Math.Min(startpt.X, endpt.X), Math.Min(startpt.Y, endpt.Y), Math.Abs(startpt.X - endpt.X), Math.Abs(startpt.Y - endpt.Y));
							PnlWorkSurface.Invalidate();
							break;
						case EnumMouseMoveMode.Nothing:
							break;
						default:
							break;
					}
					cancel = true;
					return;
				}

				// anything else?
				cancel = true;
				// Moves with other buttons held are swallowed as well.
				return;

			}
		}

		/// <summary>
		/// Applies the mouse delta to every counted selected component, all resized along the edge
		/// of the one handle grabbed. Raw sizes build up in the *_dragtmp fields; snapped values
		/// are then written to the real geometry, so moves smaller than one grid step are not lost.
		/// </summary>
		private void ResizeSelectedControls(Point cur_pos)
		{
			// resize selected components
			bool fix_panel = false;
			int snaptogrid = Controller.DashboardObject.GridSpacing;
			int diffX = cur_pos.X - _mouseStartPoint.X;
			int diffY = cur_pos.Y - _mouseStartPoint.Y;
			_mouseStartPoint.X = cur_pos.X;
			_mouseStartPoint.Y = cur_pos.Y;
			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				if (ComponentVisible(comp))
				{
					// The first step of a resize seeds the accumulators from the current geometry.
					if (_startDrag)
					{
						// init variables
						comp.X_dragtmp = comp.X;
						comp.Y_dragtmp = comp.Y;
						comp.Width_dragtmp = comp.Width;
						comp.Height_dragtmp = comp.Height;
					}
					switch (_mouseResizeDirection)
					{
						case EnumDirection.N:
							comp.Y_dragtmp += diffY;
							comp.Height_dragtmp -= diffY;
							break;
						case EnumDirection.S:
							comp.Height_dragtmp += diffY;
							break;
						case EnumDirection.E:
							comp.Width_dragtmp += diffX;
							break;
						case EnumDirection.W:
							comp.X_dragtmp += diffX;
							comp.Width_dragtmp -= diffX;
							break;
						case EnumDirection.NE:
							comp.Y_dragtmp += diffY;
							comp.Height_dragtmp -= diffY;
							comp.Width_dragtmp += diffX;
							break;
						case EnumDirection.NW:
							comp.Y_dragtmp += diffY;
							comp.Height_dragtmp -= diffY;
							comp.X_dragtmp += diffX;
							comp.Width_dragtmp -= diffX;
							break;
						case EnumDirection.SE:
							comp.Height_dragtmp += diffY;
							comp.Width_dragtmp += diffX;
							break;
						case EnumDirection.SW:
							comp.Height_dragtmp += diffY;
							comp.X_dragtmp += diffX;
							comp.Width_dragtmp -= diffX;
							break;
					}

					// now adjust resize with snaptogrid... giving north/west priority
					int tmppos = comp.Y;
					int tmpline2 = comp.Y + comp.Height;
					int tmpsize = comp.Height;
					switch (_mouseResizeDirection)
					{
						case EnumDirection.N:
						case EnumDirection.NE:
						case EnumDirection.NW:
							tmppos = SnapToGrid(comp.Y_dragtmp);
							tmpsize = tmpline2 - tmppos;
							break;
						case EnumDirection.S:
						case EnumDirection.SE:
						case EnumDirection.SW:
							tmpline2 = SnapToGrid(tmppos + comp.Height_dragtmp + snaptogrid / 2);
							tmpsize = tmpline2 - tmppos;
							break;
					}
					// The height is held to at least one grid step and never below 10 pixels.
					if (tmpsize < snaptogrid)
					{
						tmpsize = snaptogrid;
					}
					if (comp.Y != tmppos)
					{
						comp.Y = tmppos;
					}
					if (tmpsize < 10)
					{
						tmpsize = 10;
					}
					if (comp.Height != tmpsize)
					{
						comp.Height = tmpsize;
					}

					// The same snapping is applied on the horizontal axis: west edges move X, east
					// edges round the right edge.
					tmppos = comp.X;
					int tmpline = comp.X + comp.Width;
					tmpsize = comp.Width;
					switch (_mouseResizeDirection)
					{
						case EnumDirection.W:
						case EnumDirection.NW:
						case EnumDirection.SW:
							tmppos = SnapToGrid(comp.X_dragtmp);
							tmpsize = tmpline - tmppos;
							break;
						case EnumDirection.E:
						case EnumDirection.NE:
						case EnumDirection.SE:
							tmpline = SnapToGrid(tmppos + comp.Width_dragtmp + snaptogrid / 2);
							tmpsize = tmpline - tmppos;
							break;
					}
					if (tmpsize < snaptogrid)
					{
						tmpsize = snaptogrid;
						// A width clamp or change marks the layout as needing a repaint of every
						// component after the loop.
						fix_panel = true;
					}
					if (comp.X != tmppos)
					{
						comp.X = tmppos;
					}
					if (tmpsize < 10)
					{
						tmpsize = 10;
					}
					if (comp.Width != tmpsize)
					{
						comp.Width = tmpsize;
						fix_panel = true;
					}
				}
			}
			_startDrag = false;
			if (fix_panel)
			{
				// check all components for Browser re-size
				foreach (BaseComponent comp in Controller.DashboardObject.Components)
				{
					if (comp.Visible)
					{
						// Sequel objects and charts get Refresh, a synchronous repaint; other
						// components are only invalidated.
						switch (comp.Type)
						{
							case ComponentType.SequelObject:
								if (((SequelObjectUi)comp).HostedViewPointForm != null)
								{
									comp.UiComponent.Refresh();
								}
								else
								{
									comp.UiComponent.Refresh();
								}
								break;
							case ComponentType.Chart:
								if (((Chart)comp).HostedViewPointForm != null)
								{
									comp.UiComponent.Refresh();
								}
								else
								{
									comp.UiComponent.Refresh();
								}
								break;
							default:
								comp.UiComponent.Invalidate();
								break;
						}
					}
				}
			}

			// if the dashboard is larger than panel we will need a scroll bars
			UpdateSelectedDashboardComponents();
			// Refreshing the whole form repaints the work surface and the handles at once while
			// the mouse is still moving.
			this.Refresh();

		}

		/// <summary>
		/// Dragging works the same way as resizing. For example, with spacing 10 and X at 30, moves
		/// of +4 then +4 take X_dragtmp to 34 and 38 while X stays 30; a third +4 reaches 42, and X
		/// snaps to 40.
		/// </summary>
		private void MoveSelectedControls(Point cur_pos)
		{
			// we are dragging a component (these are double-buffered so not flickering
			int diffX = cur_pos.X - _mouseStartPoint.X;
			int diffY = cur_pos.Y - _mouseStartPoint.Y;
			_mouseStartPoint.X = cur_pos.X;
			_mouseStartPoint.Y = cur_pos.Y;
			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				if (ComponentVisible(comp))
				{
					if (_startDrag)
					{
						comp.X_dragtmp = comp.X;
						comp.Y_dragtmp = comp.Y;
					}
					// temp
					int x = comp.X_dragtmp = comp.X_dragtmp + diffX;
					int y = comp.Y_dragtmp = comp.Y_dragtmp + diffY;
					// temp
					comp.X_dragtmp = x;
					comp.Y_dragtmp = y;
					comp.X = SnapToGrid(x);
					comp.Y = SnapToGrid(y);
				}
			}
			// Every component, selected or not, is invalidated so handles drawn over neighbours
			// are cleared.
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				comp.UiComponent.Invalidate();
			}
			_startDrag = false;
			UpdateSelectedDashboardComponents();
			this.Refresh();
		}

		/// <summary>
		/// Floors to the grid. With spacing 10, 37 becomes 30, and negative values become 0 first.
		/// In read-only mode, or with snap off, values pass through unchanged, including negatives.
		/// </summary>
		private int SnapToGrid(int val)
		{
			int snaptogrid = Controller.DashboardObject.GridSpacing;
			if (!Controller.DesignMode)
			{
				return val;
			}
			if (!Controller.DashboardObject.SnapToGrid)
			{
				return val;
			}
			if (val < 0)
			{
				val = 0;
			}
			return (val / snaptogrid) * snaptogrid;
		}


		/// <summary>
		/// Tests the pointer against four bands around each counted selected component. Where the
		/// north or south band overlaps the west or east band, a corner direction is chosen. The
		/// first component that matches wins. Besides returning the result, it also sets the
		/// cursor, the direction and _resizeControl, even while only hovering.
		/// </summary>
		private bool mouseOverAnyDragZone(Point cur_pos, bool start_resizing)
		{
			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				if (ComponentVisible(comp))
				{
					int x = comp.X;
					int y = comp.Y;
					int h = comp.Height;
					int w = comp.Width;
					int ch = DRAG_HANDLE_SIZE;
					Rectangle nRect = new Rectangle(x - ch, y - ch, w + ch * 2, ch);
					Rectangle sRect = new Rectangle(x - ch, y + h, w + ch * 2, ch);
					Rectangle wRect = new Rectangle(x - ch, y - ch, ch, h + ch * 2);
					Rectangle eRect = new Rectangle(x + w, y - ch, ch, h + ch * 2);
					if (nRect.Contains(cur_pos))
					{
						// A point in both the north and west bands is the top-left corner, so NW.
						if (wRect.Contains(cur_pos))
						{
							this.Cursor = Cursors.SizeNWSE;
							_mouseResizeDirection = EnumDirection.NW;
						}
						else if (eRect.Contains(cur_pos))
						{
							this.Cursor = Cursors.SizeNESW;
							_mouseResizeDirection = EnumDirection.NE;
						}
						else
						{
							this.Cursor = Cursors.SizeNS;
							_mouseResizeDirection = EnumDirection.N;
						}
						// mark for mouse drag
						_resizeControl = comp.UiComponent;
						return true;
					}
					if (sRect.Contains(cur_pos))
					{
						if (wRect.Contains(cur_pos))
						{
							this.Cursor = Cursors.SizeNESW;
							_mouseResizeDirection = EnumDirection.SW;
						}
						else if (eRect.Contains(cur_pos))
						{
							this.Cursor = Cursors.SizeNWSE;
							_mouseResizeDirection = EnumDirection.SE;
						}
						else
						{
							this.Cursor = Cursors.SizeNS;
							_mouseResizeDirection = EnumDirection.S;
						}
						// mark for mouse drag
						_resizeControl = comp.UiComponent;
						return true;
					}
					if (wRect.Contains(cur_pos))
					{
						this.Cursor = Cursors.SizeWE;
						_mouseResizeDirection = EnumDirection.W;
						// mark for mouse drag
						_resizeControl = comp.UiComponent;
						return true;
					}
					if (eRect.Contains(cur_pos))
					{
						this.Cursor = Cursors.SizeWE;
						_mouseResizeDirection = EnumDirection.E;
						// mark for mouse drag
						_resizeControl = comp.UiComponent;
						return true;
					}
				}
			}
			// mark for no mouse drag
			_resizeControl = null;
			return false;
		}

		/// <summary>
		/// Sequel objects always count as visible, so a hidden one selected through the Hidden Data
		/// menu still joins moves, resizes and rubber-band selection.
		/// </summary>
		private bool ComponentVisible(BaseComponent comp)
		{
			if (comp.Type == ComponentType.SequelObject)
			{
				return true;
			}
			return comp.Visible;
		}

		/// <summary>
		/// Draws grab handles on the work surface for selected components whose control is visible.
		/// They are skipped during a drag, since the handles would lag behind the moving controls.
		/// </summary>
		private void UpdateComponentsUi(Graphics g)
		{
			if (!Controller.DesignMode)
			{
				return;
			}

			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				if (mouseMoveMode != EnumMouseMoveMode.Dragging)
				{
					if (comp.UiComponent.Visible)
					{
						DrawResizeHandles(comp.UiComponent, g);
					}
				}
			}
		}


		/// <summary>
		/// Draws a dotted border 3 pixels outside the control and eight 6x6 handles at its corners
		/// and edge midpoints, in work-surface coordinates. For a 120x20 control at (40,60), the
		/// border is (37,57) with size 126x26 and the top-middle handle sits at (97,54).
		/// </summary>
		private void DrawResizeHandles(Control control, Graphics g)
		{
			if (!Controller.DesignMode)
			{
				return;
			}

			Rectangle panelrect = (this.PnlWorkSurface.RectangleToScreen(this.ClientRectangle));
			int top = 0;
			int left = 0;

			Rectangle cr = new Rectangle(new Point(control.Location.X + left - 3, control.Location.Y + top - 3),
				new Size(control.Size.Width + 6, control.Size.Height + 6));
			Rectangle tlCrnr = new Rectangle(new Point(control.Location.X + left - 6, control.Location.Y + top - 6),
				new Size(6, 6));
			Rectangle tCrnr = new Rectangle(new Point(control.Location.X + left + control.Width / 2 - 3, control.Location.Y + top - 6),
				new Size(6, 6));
			Rectangle trCrnr = new Rectangle(new Point(control.Location.X + left + control.Width, control.Location.Y + top - 6),
				new Size(6, 6));
			Rectangle lCrnr = new Rectangle(new Point(control.Location.X + left - 6, control.Location.Y + top + control.Height / 2 - 3),
				new Size(6, 6));
			Rectangle rCrnr = new Rectangle(new Point(control.Location.X + left + control.Width, control.Location.Y + top + control.Height / 2 - 3),
				new Size(6, 6));
			Rectangle blCrnr = new Rectangle(new Point(control.Location.X + left - 6, control.Location.Y + top + control.Height),
				new Size(6, 6));
			Rectangle bCrnr = new Rectangle(new Point(control.Location.X + left + control.Width / 2 - 3, control.Location.Y + top + control.Height),
			  new Size(6, 6));
			Rectangle brCrnr = new Rectangle(new Point(control.Location.X + left + control.Width, control.Location.Y + top + control.Height),
				new Size(6, 6));

			ControlPaint.DrawBorder(g, cr, Color.Gray, ButtonBorderStyle.Dotted);
			ControlPaint.DrawGrabHandle(g, tlCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, tCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, trCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, lCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, rCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, blCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, bCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, brCrnr, true, true);
		}




		/// <summary>
		/// Draws the same frame as DrawResizeHandles, but shifted by the negative of the painted
		/// control's position, so it lands correctly on that control's surface. With the painted
		/// control at (100,50) and the selected one at (40,60), the border starts at (-63,7).
		/// </summary>
		private void DrawResizeHandlesOnControl(Control control, Control paintcontrol, Graphics g)
		{
			int top = -paintcontrol.Top;
			int left = -paintcontrol.Left;

			Rectangle cr = new Rectangle(new Point(control.Location.X + left - 3, control.Location.Y + top - 3),
				new Size(control.Size.Width + 6, control.Size.Height + 6));
			Rectangle tlCrnr = new Rectangle(new Point(control.Location.X + left - 6, control.Location.Y + top - 6),
				new Size(6, 6));
			Rectangle tCrnr = new Rectangle(new Point(control.Location.X + left + control.Width / 2 - 3, control.Location.Y + top - 6),
				new Size(6, 6));
			Rectangle trCrnr = new Rectangle(new Point(control.Location.X + left + control.Width, control.Location.Y + top - 6),
				new Size(6, 6));
			Rectangle lCrnr = new Rectangle(new Point(control.Location.X + left - 6, control.Location.Y + top + control.Height / 2 - 3),
				new Size(6, 6));
			Rectangle rCrnr = new Rectangle(new Point(control.Location.X + left + control.Width, control.Location.Y + top + control.Height / 2 - 3),
				new Size(6, 6));
			Rectangle blCrnr = new Rectangle(new Point(control.Location.X + left - 6, control.Location.Y + top + control.Height),
				new Size(6, 6));
			Rectangle bCrnr = new Rectangle(new Point(control.Location.X + left + control.Width / 2 - 3, control.Location.Y + top + control.Height),
			  new Size(6, 6));
			Rectangle brCrnr = new Rectangle(new Point(control.Location.X + left + control.Width, control.Location.Y + top + control.Height),
				new Size(6, 6));

			ControlPaint.DrawBorder(g, cr, Color.Gray, ButtonBorderStyle.Dotted);
			ControlPaint.DrawGrabHandle(g, tlCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, tCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, trCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, lCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, rCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, blCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, bCrnr, true, true);
			ControlPaint.DrawGrabHandle(g, brCrnr, true, true);
		}

		/// <summary>
		/// While a menu is open, the hook handlers pass clicks through so menu items work. Because
		/// of the setter's lock, this has no effect in Sequel Results Mode.
		/// </summary>
		private void mnuMainMenuItem_DropDownOpened(object sender, EventArgs e)
		{
			mouseMoveMode = EnumMouseMoveMode.Ignore;
		}

		private void mnuMainMenuItem_DropDownClosed(object sender, EventArgs e)
		{
			mouseMoveMode = EnumMouseMoveMode.Nothing;
		}

		/// <summary>
		/// Overload for the context menus' Closed event, whose handler type takes
		/// ToolStripDropDownClosedEventArgs.
		/// </summary>
		private void mnuMainMenuItem_DropDownClosed(object sender, ToolStripDropDownClosedEventArgs e)
		{
			mouseMoveMode = EnumMouseMoveMode.Nothing;
		}

		/// <summary>
		/// Suspends the mouse handling while the splitter moves, so the drag is not taken for a
		/// rubber band.
		/// </summary>
		private void splitContainer_SplitterMoving(object sender, SplitterCancelEventArgs e)
		{
			mouseMoveMode = EnumMouseMoveMode.Ignore;
		}

		private void splitContainer_SplitterMoved(object sender, SplitterEventArgs e)
		{
			mouseMoveMode = EnumMouseMoveMode.Nothing;
		}
		#endregion


		#region "MENUS"
		/// <summary>
		/// Main-menu Insert items place the component at (0,0); the workspace context-menu items
		/// place it at the saved right-click point.
		/// </summary>
		private void GraphicToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Graphic);
		}
		private void GraphicToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Graphic, ContextMenuX, ContextMenuY);
		}

		private void GaugeToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Gauge);
		}
		private void gaugeToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Gauge, ContextMenuX, ContextMenuY);
		}

		private void chartToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Chart);
		}
		private void chartToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Chart, ContextMenuX, ContextMenuY);
		}

		private void textToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Text);
		}
		private void textToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.Text, ContextMenuX, ContextMenuY);
		}

		private void ActionButtonToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.ActionButton);
		}
		private void ActionButtonToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.ActionButton, ContextMenuX, ContextMenuY);
		}

		private void webPageToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.WebPage);
		}
		private void webPageToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			AddDesignComponent(ComponentType.WebPage, ContextMenuX, ContextMenuY);
		}

		private void sequelObjectToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AddDesignSequelObjectComponent(this.PnlWorkSurface, ComponentType.SequelObject);
		}
		private void SequelObjectToolStripMenuItem1_Click_1(object sender, EventArgs e)
		{
			AddDesignSequelObjectComponent(this.PnlWorkSurface, ComponentType.SequelObject, ContextMenuX, ContextMenuY);
		}

		/// <summary>
		/// Changes z-order among the work surface's child controls, then repaints so the handles
		/// are redrawn over the new order.
		/// </summary>
		private void miBringToFront_Click(object sender, EventArgs e)
		{
			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				comp.UiComponent.BringToFront();
			}
			this.PnlWorkSurface.Invalidate();
		}

		private void miSendToBack_Click(object sender, EventArgs e)
		{
			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				comp.UiComponent.SendToBack();
			}
			this.PnlWorkSurface.Invalidate();
		}

		private void miCopy_Click(object sender, EventArgs e)
		{
			// Records the anchor and replaces the clipboard contents. Pasting can then be
			// repeated, since paste leaves the list in place.
			this.clipboardCopyMousePosition = this._mouseStartPoint;
			this.clipboardDashboardComponents.Clear();
			foreach (BaseComponent comp in selectedDashboardComponents)
			{
				this.clipboardDashboardComponents.Add(comp.Copy());
			}
		}

		/// <summary>
		/// Walks the selection from last to first, handing each component to the controller for
		/// deletion. The list and property grid are then rebuilt from what remains.
		/// </summary>
		private void miDelete_Click(object sender, EventArgs e)
		{
			for (int i = selectedDashboardComponents.Count; i > 0; i--)
			{
				BaseComponent comp = selectedDashboardComponents[i - 1];
				Controller.DeleteComponent(comp);
			}
			UpdateSelectedDashboardComponents();
			ShowSelectedObjectsInPropertyGrid();
			PnlWorkSurface.Invalidate();
		}


		#endregion


		private void Component_Enter(object sender, EventArgs e)
		{
		}

		private void Component_Leave(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Keeps the form in step with the dashboard's colour, background image and title.
		/// Subscribed by SetupEventHandlers. Each property is assigned only when it differs.
		/// </summary>
		private void Dashboard_Changed(object sender, EventArgs e)
		{
			if (this.PnlWorkSurface.BackColor != Controller.DashboardObject.BackColor)
			{
				this.PnlWorkSurface.BackColor = Controller.DashboardObject.BackColor;
			}
			if (this.PnlWorkSurface.BackgroundImage != Controller.DashboardObject.BackgroundImage)
			{
				this.PnlWorkSurface.BackgroundImage = Controller.DashboardObject.BackgroundImage;
			}
			if (this.Text != Controller.DashboardObject.DashboardTitle)
			{
				this.Text = Controller.DashboardObject.DashboardTitle;
			}
			PnlWorkSurface.Invalidate();
			UpdateSelectedDashboardComponents();
		}

		internal void Component_Changed(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Re-entry guard: a nested call made while Component_Paint is running returns without
		/// drawing.
		/// </summary>
		bool Component_Paint_Busy;

		/// <summary>
		/// Attached to each added component's Paint event. Draws the handles of every selected
		/// component onto the control being painted, so handles that overlap another component stay
		/// visible on top of it. Skipped during any gesture.
		/// </summary>
		internal void Component_Paint(object sender, PaintEventArgs e)
		{
			if (!Controller.DesignMode)
			{
				return;
			}

			if (Component_Paint_Busy)
			{
				return;
			}
			Component_Paint_Busy = true;

			if (mouseMoveMode == EnumMouseMoveMode.Nothing)
			{
				Control control = (Control)sender;
				foreach (BaseComponent comp in selectedDashboardComponents)
				{
					DrawResizeHandlesOnControl(comp.UiComponent, control, e.Graphics);
				}
			}

			Component_Paint_Busy = false;
		}


		/// <summary>
		/// Creates a component through the controller at (X,Y) with the given height and width,
		/// then brings it to front, hooks the paint and change handlers and selects it. Gauge and
		/// chart cases return right after creation, so those after-the-switch steps are not applied
		/// to them here.
		/// </summary>
		private void AddDesignComponent(ComponentType componentType, int X = 0, int Y = 0, int Height = 20, int Width = 120)
		{
			UnselectAllComponents();
			PnlWorkSurface.Invalidate();
			BaseComponent newComponentObject = null;
			switch (componentType)
			{
				case ComponentType.ActionButton:
					newComponentObject = Controller.AddActionButtonComponent(X, Y, Height, Width);
					break;
				case ComponentType.Text:
					newComponentObject = Controller.AddTextLabelComponent(X, Y, Height, Width);
					break;
				case ComponentType.SequelObject:
					return;
				case ComponentType.Graphic:
					{
						string fileName = "";
						// A cancelled file browse adds nothing. The graphic is created with a size
						// of 0x0.
						if (Controller.BrowseForGraphicFile(ref fileName))
						{
							newComponentObject = Controller.AddGraphicPictureBoxComponent(fileName, X, Y, 0, 0);
						}
						else
						{
							return;
						}
					}
					break;
				case ComponentType.WebPage:
					// Web pages get a fixed 360x360 size, whatever the defaults.
					newComponentObject = Controller.AddWebPageComponent("", X, Y, 360, 360);
					break;
				case ComponentType.Gauge:
					UnselectAllComponents();
					PnlWorkSurface.Invalidate();
					newComponentObject = Controller.AddGaugeComponent(true, X, Y, 120, 240);
					return;
				case ComponentType.Chart:
					UnselectAllComponents();
					PnlWorkSurface.Invalidate();
					newComponentObject = Controller.AddChartComponent(true, X, Y, 260, 400);
					return;
				default:
					return;
			}
			newComponentObject.UiComponent.BringToFront();
			newComponentObject.UiComponent.Paint += new PaintEventHandler(this.Component_Paint);
			newComponentObject.ComponentChanged += new System.EventHandler(this.Component_Changed);
			newComponentObject.Selected = true;
			UpdateSelectedDashboardComponents();
		}

		/// <summary>
		/// Asks the controller to browse for a Sequel object. An empty object name means the browse
		/// was cancelled. The component is created at (0,0) with size 0x0 and is not selected.
		/// </summary>
		private void AddDesignSequelObjectComponent(Panel panel, ComponentType componentType, int X = 0, int Y = 0, int Height = 1, int Width = 1)
		{
			string _sequelSystem = "";
			string _sequelLibrary = "";
			string _sequelObject = "";
			string _repositoryLibrary = "";
			string _repositoryFile = "";
			Controller.BrowseForSequelObject(ref _sequelSystem, ref _sequelLibrary, ref _sequelObject, ref _repositoryLibrary,ref _repositoryFile, false);
			if (_sequelObject == "")
			{
				return;
			}

			UnselectAllComponents();
			PnlWorkSurface.Invalidate();

			SequelObjectUi newComponentObject = Controller.AddSequelObjectComponent(_sequelSystem, _sequelLibrary, _sequelObject, 0, 0, 0, 0);
			newComponentObject.UiComponent.BringToFront();
			newComponentObject.UiComponent.Paint += new PaintEventHandler(this.Component_Paint);
			newComponentObject.ComponentChanged += new System.EventHandler(this.Component_Changed);
			if (_repositoryLibrary != "" && _repositoryFile != "")
			{
				// The repository path is stored as library/file, and only when both parts came
				// back from the browse.
				newComponentObject.SequelRepositoryFile = _repositoryLibrary + "/" + _repositoryFile;
			}
			// Passes the component control's native window handle, as a 32-bit integer, to the
			// controller's display call.
			Controller.DisplaySequelObject(_sequelSystem, _sequelLibrary, _sequelObject, newComponentObject.SequelRepositoryFile, newComponentObject.UiComponent.Handle.ToInt32(), false, null);
		}

		bool PnlWorkSurface_Paint_Busy;
		/// <summary>
		/// Paints in order: rubber band, then the red grid dots (design mode with snap on), then
		/// the grab handles. Guarded against re-entry by the busy flag above.
		/// </summary>
		private void PnlWorkSurface_Paint(object sender, PaintEventArgs e)
		{
			if (PnlWorkSurface_Paint_Busy)
			{
				return;
			}

			PnlWorkSurface_Paint_Busy = true;

			// mouse selection
			if (!_mouseSelectionRectangle.IsEmpty)
			{
				e.Graphics.DrawRectangle(_mouseSelectionPen, _mouseSelectionRectangle);
			}

			// draw the grid
			if (Controller.DesignMode)
			{
				if (Controller.DashboardObject.SnapToGrid)
				{
					ControlPaint.DrawGrid(e.Graphics, PnlWorkSurface.ClientRectangle, new Size(Controller.DashboardObject.GridSpacing, Controller.DashboardObject.GridSpacing), Color.Red);
				}
			}
			UpdateComponentsUi(e.Graphics);
			PnlWorkSurface_Paint_Busy = false;
		}


		/// <summary>
		/// Guard that makes a nested call return while a rebuild is in progress.
		/// </summary>
		bool UpdateSelectedDashboardComponentsBusy = false;
		/// <summary>
		/// Rebuilds the selection list in the dashboard's component order and pushes it to the
		/// property grid and combo.
		/// </summary>
		internal void UpdateSelectedDashboardComponents()
		{
			if (UpdateSelectedDashboardComponentsBusy)
			{
				return;
			}
			UpdateSelectedDashboardComponentsBusy = true;
			this.selectedDashboardComponents = new List<BaseComponent>();
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				if (comp.Selected)
				{
					this.selectedDashboardComponents.Add(comp);
				}
			}
			ShowSelectedObjectsInPropertyGrid();
			UpdateSelectedDashboardComponentsBusy = false;
		}

		/// <summary>
		/// With nothing selected, the grid shows the dashboard; otherwise it shows all selected
		/// components together. The combo shows the single component's name, or the dashboard;
		/// "(Varies)" for multiple selections normally matches no entry and leaves the combo blank.
		/// </summary>
		private void ShowSelectedObjectsInPropertyGrid()
		{
			string objName = "Dashboard";
			if (selectedDashboardComponents.Count == 0)
			{
				// show dashboard properties and highlight combobox value
				propertyGrid.SelectedObject = Controller.DashboardObject;
			}
			else
			{
				// show component properties and highlight combobox value
				// check for multiple sequel pages open
				bool ChangeRefreshRate = true;
				int count = 0;
				BaseComponent[] selectedComponents = new BaseComponent[selectedDashboardComponents.Count];
				foreach (BaseComponent comp in selectedDashboardComponents)
				{
					if (comp.Type == ComponentType.SequelObject)
					{
						SequelObjectUi d = (SequelObjectUi)comp;
						if (d.HostedViewPointForm != null)
						{
							// Once a hosted sequel form not named "frmViewer" is met, RefreshRate
							// is hidden for it and for every later sequel object in the list. For
							// [viewer A, other B, viewer C], A shows RefreshRate while B and C
							// hide it.
							if (d.HostedViewPointForm.Name == "frmViewer" && ChangeRefreshRate != false)
							{
								ChangeRefreshRate = true;
								d.SetBrowsableAttributeValue("RefreshRate", true);
							}
							else
							{
								ChangeRefreshRate = false;
								d.SetBrowsableAttributeValue("RefreshRate", false);
							}
						}
					}
					selectedComponents[count] = comp;
					count++;
				}
				if (selectedComponents.Length == 1)
				{
					objName = selectedComponents[0].Name;
				}
				else
				{
					objName = "(Varies)";
				}

				this.propertyGrid.SelectedObjects = selectedComponents;
			}
			// Cleared first so that a name with no match leaves nothing highlighted.
			cboComponents.SelectedItem = null;
			foreach (KeyValuePair<string, string> item in cboComponents.Items)
			{
				if (item.Key == objName)
				{
					cboComponents.SelectedItem = item;
					break;
				}
			}
		}

		/// <summary>
		/// Rebuilds the combo from the component names. Names must be unique and must differ from
		/// "Dashboard", because Dictionary.Add throws on a duplicate key.
		/// </summary>
		internal void UpdatePropertyComponentsCombo()
		{
			Dictionary<string, string> dict = new Dictionary<string, string>();
			dict.Add("Dashboard", "Dashboard");
			foreach (SEQUEL.Dashboard.Components.BaseComponent comp in Controller.DashboardObject.Components)
			{
				dict.Add(comp.Name, comp.Name);
			}
			// Binding a dictionary yields KeyValuePair<string,string> items, which the selection
			// code casts back.
			cboComponents.DataSource = new BindingSource(dict, null);
			cboComponents.DisplayMember = "Value";
			cboComponents.ValueMember = "Key";
		}


		private void saveToolStripMenuItem_Click(object sender, EventArgs e)
		{
			SaveDashboard();
		}


		/// <summary>
		/// Saves to the first location the dashboard already has, in this order: repository, System
		/// i object, PC file. New dashboards go to the repository in repository mode; otherwise the
		/// user chooses. Returns false on cancel or failure, so callers can stop.
		/// </summary>
		private bool SaveDashboard()
		{
			if (Controller.DashboardObject.RepositoryFileName != "")
			{
				return (Controller.SaveDashboardToRepository(false));
			}
			else if (Controller.DashboardObject.SequelObjectName != "")
			{
				return (Controller.SaveDashboardToHost(false));
			}
			else if (Controller.DashboardObject.PcFileName != "")
			{
				return (Controller.SaveDashboardToPc(false));
			}
			else if (Controller.RepositoryMode)
			{
				return (Controller.SaveDashboardToRepository(true));
			}
			else
			{
				DialogResult res = MessageBox.Show("Save this dashboard as a System i Object?", "Save As", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
				switch (res)
				{
					case DialogResult.Yes:
						return (Controller.SaveDashboardToHost(true));
					case DialogResult.No:
						return (Controller.SaveDashboardToPc(true));
					case DialogResult.Cancel:
						return false;
					default:
						return false;
				}
			}
		}

		/// <summary>
		/// Successful Save As enables plain Save, since a destination now exists.
		/// </summary>
		private void pCFileToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			if (Controller.SaveDashboardToPc(true))
			{
				EnableSave(true);
			}
		}

		private void systemIObjectToolStripMenuItem1_Click(object sender, EventArgs e)
		{
			if (Controller.SaveDashboardToHost(true))
			{
				EnableSave(true);
			}
		}

		private void saveToRepositoryToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (Controller.SaveDashboardToRepository(true))
			{
				EnableSave(true);
			}
		}




		/// <summary>
		/// Must be called once the controller's dashboard object exists. Each call adds another
		/// subscription.
		/// </summary>
		public void SetupEventHandlers()
		{
			Controller.DashboardObject.DashboardChangedEvent += new System.EventHandler(this.Dashboard_Changed);
		}

		private void pcFileToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (!CheckForChanges())
			{
				return;
			}
			OpenPcGalrinorFile();
		}

		private void systemIObjectToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (!CheckForChanges())
			{
				return;
			}
			Controller.BrowseForSequelDashboardHost();
		}

		private void openRepositoryToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (!CheckForChanges())
			{
				return;
			}
			Controller.BrowseForSequelDashboardRepository();
		}

		/// <summary>
		/// Shows the open dialog. A file that fails to load brings a warning and the dialog again,
		/// until the user cancels or a load succeeds.
		/// </summary>
		private void OpenPcGalrinorFile()
		{
			string _pcfile = "";
			using (OpenFileDialog dialog = new OpenFileDialog())
			{
				dialog.CheckFileExists = true;
				dialog.CheckPathExists = true;
				dialog.Multiselect = false;
				dialog.Title = "Open Dashboard";
				dialog.Filter = "galrinor files (*.galrinor)|*.galrinor|All files (*.*)|*.*";
				dialog.FilterIndex = 1;
				dialog.RestoreDirectory = true;
				if (dialog.ShowDialog() == DialogResult.OK)
				{
					_pcfile = dialog.FileName;
				}
				else
				{
					return;
				}
			}
			// The PC path is passed with every other location argument empty.
			if (!Controller.LoadDashboard(_pcfile, "", "", "", "", "", ""))
			{
				MessageBox.Show(this, "This GALRINOR does not contain a dashboard definition.", "SEQUEL Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				OpenPcGalrinorFile();
			}
		}

		private void newToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (!CheckForChanges())
			{
				return;
			}
			// A new dashboard has no save destination yet, so Save stays disabled until Save As
			// succeeds.
			Controller.NewDashboard(Controller.ActiveSystem, true);
			this.PnlWorkSurface.Select();
			EnableSave(false);
		}

		internal void EnableSave(bool enabled)
		{
			this.saveToolStripMenuItem.Enabled = enabled;
		}

		#region CHANGE DETECTION
		/// <summary>
		/// Returns true when the caller may go on discarding the current dashboard. Read-only mode
		/// always returns true. Yes returns the save result, No returns true, and Cancel returns
		/// false.
		/// </summary>
		private bool CheckForChanges()
		{
			if (!Controller.DesignMode)
			{
				return true;
			}
			if (Controller.DashboardChanged())
			{
				DialogResult res = MessageBox.Show("Do you want to save changes to this dashboard?", "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
				switch (res)
				{
					case DialogResult.Yes:
						return SaveDashboard();
					case DialogResult.No:
						return true;
					case DialogResult.Cancel:
						return false;
					default:
						return false;
				}
			}
			return true;
		}


		#endregion

		#region "return what the design mode will show"

		/// <summary>
		/// Used as panel1, the scrolling host of the work surface.
		/// </summary>
		public class ScrollPanel : Panel
		{
			// Returning the current location prevents the panel from
			// scrolling to the active control when the panel loses and regains focus
			protected override Point ScrollToControl(Control activeControl)
			{
				return this.DisplayRectangle.Location;
			}
		}


		/// <summary>
		/// A point is 20 twips and an inch is 72 points, so the factor is dpi/1440. At 96 dpi, 1440
		/// twips become 96 pixels.
		/// </summary>
		internal double CalculateTwipsToPixelsX()
		{
			// a graphic object needed to paint with, or to get the resolution (dpi)
			Graphics g = PnlWorkSurface.CreateGraphics();
			return ((1 / (72.0 * 20.0)) * g.DpiX);
		}


		internal double CalculateTwipsToPixelsY()
		{
			// a graphic object needed to paint with, or to get the resolution (dpi)
			Graphics g = PnlWorkSurface.CreateGraphics();
			return ((1 / (72.0 * 20.0)) * g.DpiY);
		}


		#endregion


		/// <summary>
		/// Looks up the ActionButton whose control raised the click and runs its action through the
		/// controller. The sender must be the control of an action button on this dashboard.
		/// </summary>
		internal void actionButton_Click(object sender, EventArgs e)
		{
			ActionButton component = null;
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				if (comp.UiComponent == (Control)sender)
				{
					component = (ActionButton)comp;
					break;
				}
			}
			Controller.ProcessActionButtonCommand(component.Action);
		}

		private void frmDesign_Load(object sender, EventArgs e)
		{
			// Starts the work surface at least as large as the split container, so it fills the
			// visible area.
			this.PnlWorkSurface.MinimumSize = this.splitContainer.Size;
		}

		private void exitToolStripMenuItem_Click(object sender, EventArgs e)
		{
			this.Close();
		}




		private void dashboardDefaultsToolStripMenuItem_Click(object sender, EventArgs e)
		{
			// Passing Controller.Default by ref requires it to be a field, not a property.
			SEQUEL.Dashboard.FrmDefaults frmDefaults = new SEQUEL.Dashboard.FrmDefaults(ref Controller.Default);
			if (frmDefaults.ShowDialog(this) == DialogResult.OK)
			{
				// Defaults are saved whenever OK is pressed. They are applied to the open
				// dashboard only when the checkbox is ticked.
				Controller.SaveDefaults();
				if (frmDefaults.chkApplyToDashboard.Checked == true)
				{
					Controller.DashboardObject.BackColor = Controller.Default.WorkspaceColor;
					Controller.DashboardObject.GridSpacing = Controller.Default.GridSpacing;
					Controller.DashboardObject.SnapToGrid = Controller.Default.SnapToGrid;
					this.PnlWorkSurface.BackColor = Controller.DashboardObject.BackColor;
					UnselectAllComponents();
					UpdateSelectedDashboardComponents();
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Rebuilt each time the menu opens. It lists the sequel objects whose controls are hidden,
		/// with selected ones checked. Clearing also removes the placeholder item, which is added
		/// back when nothing is hidden.
		/// </summary>
		private void HiddenDataToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
		{
			this.hiddenDataToolStripMenuItem.DropDownItems.Clear();
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				if (comp.Type == ComponentType.SequelObject)
				{
					SequelObjectUi c = (SequelObjectUi)comp;
					if (c.UiComponent.Visible == false)
					{
						ToolStripMenuItem tsItem = new ToolStripMenuItem(c.ObjectText, null, new System.EventHandler(this.HiddenItemMenuClick));
						if (comp.Selected)
						{
							tsItem.Checked = true;
						}
						hiddenDataToolStripMenuItem.DropDownItems.Add(tsItem);
					}
				}
			}
			if (hiddenDataToolStripMenuItem.DropDownItems.Count == 0)
			{
				hiddenDataToolStripMenuItem.DropDownItems.Add(noHiddenDataMenuItem);
			}
		}

		private void HiddenItemMenuClick(Object sender, System.EventArgs e)
		{
			// A ToolStripItem's ToString returns its Text, so this is the ObjectText the item was
			// built from. The first sequel object with that text is selected.
			string objectText = sender.ToString();
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				if (comp.Type == ComponentType.SequelObject)
				{
					SequelObjectUi c = (SequelObjectUi)comp;
					if (c.ObjectText == objectText)
					{
						UnselectAllComponents();
						c.Selected = true;
						PnlWorkSurface.Invalidate();
						UpdateSelectedDashboardComponents();
						return;
					}
				}
			}
		}


		/// <summary>
		/// Clears only the flags; callers must still call UpdateSelectedDashboardComponents for the
		/// list and property grid to follow.
		/// </summary>
		private void UnselectAllComponents()
		{
			foreach (BaseComponent w in Controller.DashboardObject.Components)
			{
				w.Selected = false;
			}
		}

		private void ContextMenuOnControl_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{

		}

		private void repromptAllToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Controller.RepromptAll();
		}


		private void refreshDataToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Controller.RefreshAll();
		}

		private void previewInBrowserToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Controller.PreviewInBrowser();
		}

		private void cboComponents_SelectionChangeCommitted(object sender, EventArgs e)
		{
			UnselectAllComponents();
			// The "Dashboard" entry matches no component, so the selection stays empty and the
			// grid shows the dashboard.
			string CompName = ((KeyValuePair<string, string>)cboComponents.SelectedItem).Key;
			foreach (SEQUEL.Dashboard.Components.BaseComponent comp in Controller.DashboardObject.Components)
			{
				if (comp.Name == CompName)
				{
					comp.Selected = true;
					break;
				}
			}
			UpdateSelectedDashboardComponents();
		}

		private void ShowPropertiesToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (splitContainer.Panel2Collapsed)
			{
				ShowProperties(true);
			}
			else
			{
				ShowProperties(false);
			}
		}

		/// <summary>
		/// Clears the selection so the grid shows dashboard properties. If the panel is already
		/// open, the Properties label blinks to draw the eye instead.
		/// </summary>
		private void propertiesToolStripMenuItem_Click_1(object sender, EventArgs e)
		{
			UnselectAllComponents();
			UpdateSelectedDashboardComponents();
			PnlWorkSurface.Invalidate();
			if (splitContainer.Panel2Collapsed)
			{
				ShowProperties(true);
			}
			else
			{
				tmrBlink.Start();
			}
		}

		/// <summary>
		/// The toggle text shows "&gt;" while the panel is open. The surface size is recomputed
		/// because Panel1's width changes.
		/// </summary>
		private void ShowProperties(bool show)
		{
			if (show)
			{
				splitContainer.Panel2Collapsed = false;
				ShowPropertiesToolStripMenuItem.Text = ">";
			}
			else
			{
				splitContainer.Panel2Collapsed = true;
				ShowPropertiesToolStripMenuItem.Text = "<";
			}
			updateDashboardSize();
		}

		int _blinkCount = 0;
		/// <summary>
		/// Each tick flips the label. Ten ticks make five on/off cycles, and the label ends
		/// visible. With no interval set, a Windows Forms timer ticks every 100 ms.
		/// </summary>
		private void tmrBlink_Tick(object sender, EventArgs e)
		{
			lblProperties.Visible = !lblProperties.Visible;
			_blinkCount++;
			if (_blinkCount == 10)
			{
				tmrBlink.Stop();
				lblProperties.Visible = true;
				_blinkCount = 0;
			}
		}


		/// <summary>
		/// The help file is looked up next to the running assembly.
		/// </summary>
		internal string HelpFile = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + @"\viewpoint.chm";


		private void indexToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Help.ShowHelpIndex(this, HelpFile);
		}
		private void contentsToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Help.ShowHelp(this, HelpFile, HelpNavigator.TopicId, "9501");
		}
		private void webCompatibilityToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Help.ShowHelp(this, HelpFile, HelpNavigator.TopicId, "9502");
		}

		private void contextMenuWorkspace_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if (clipboardDashboardComponents.Count == 0)
			{
				pasteToolStripMenuItem.Enabled = false;
				return;
			}
			pasteToolStripMenuItem.Enabled = true;
		}

		/// <summary>
		/// Copies each clipboard component through copyComponent, passing the offset from the copy
		/// anchor to the last mouse-down point. Copied at (100,100) and right-clicked at (250,80),
		/// the offset is (150,-20). Positions below zero after the copy are clamped to 0.
		/// </summary>
		private void pasteToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Point destination = this._mouseStartPoint;
			UnselectAllComponents();
			PnlWorkSurface.Invalidate();


			Point offset = new Point(destination.X - this.clipboardCopyMousePosition.X, destination.Y - this.clipboardCopyMousePosition.Y);
			foreach (BaseComponent comp in this.clipboardDashboardComponents)
			{
				BaseComponent copiedBaseComponent = copyComponent(comp, offset);
				if (copiedBaseComponent.X < 0)
				{
					copiedBaseComponent.X = 0;
				}
				if (copiedBaseComponent.Y < 0)
				{
					copiedBaseComponent.Y = 0;
				}
				copiedBaseComponent.UiComponent.BringToFront();
			}
			PnlWorkSurface.Invalidate();
		}

		/// <summary>
		/// Creates a component of the same type through the controller, then lets
		/// CopyPropertiesFrom take over the source's properties with the offset. Charts are always
		/// created at 260x400 and also have their chart data copied. Sequel objects are displayed
		/// right away with an empty repository path.
		/// </summary>
		private BaseComponent copyComponent(BaseComponent fromComp, Point offset, int X = 0, int Y = 0, int Height = 20, int Width = 120)
		{
			switch (fromComp.Type)
			{
				case ComponentType.ActionButton:
					ActionButton NewAction = Controller.AddActionButtonComponent(X, Y, Height, Width);
					ActionButton CopiedAction = (ActionButton)fromComp;
					NewAction.CopyPropertiesFrom(CopiedAction, offset);
					return NewAction;
				case ComponentType.Text:
					TextLabel NewText = Controller.AddTextLabelComponent(X, Y, Height, Width);
					TextLabel CopiedText = (TextLabel)fromComp;
					NewText.CopyPropertiesFrom(CopiedText, offset);
					return NewText;
				case ComponentType.SequelObject:
					SequelObjectUi _origSequelObject = (SequelObjectUi)fromComp;
					SequelObjectUi NewComponentObject = Controller.AddSequelObjectComponent(_origSequelObject.SequelObjectSystem, _origSequelObject.SequelObjectLibrary, _origSequelObject.SequelObjectName, X, Y, Height, Width);
					NewComponentObject.CopyPropertiesFrom(_origSequelObject, offset);
					Controller.DisplaySequelObject(_origSequelObject.SequelObjectSystem, _origSequelObject.SequelObjectLibrary, _origSequelObject.SequelObjectName, "", NewComponentObject.UiComponent.Handle.ToInt32(), true, null);
					return NewComponentObject;
				case ComponentType.Graphic:
					GraphicPictureBox _origGraphicPictureBox = (GraphicPictureBox)fromComp;
					GraphicPictureBox NewGraphicPictureBox = Controller.AddGraphicPictureBoxComponent(_origGraphicPictureBox.FileName, X, Y, Height, Width);
					NewGraphicPictureBox.CopyPropertiesFrom(_origGraphicPictureBox, offset);
					return NewGraphicPictureBox;
				case ComponentType.WebPage:
					WebPage origWebPage = (WebPage)fromComp;
					WebPage newWebPage = Controller.AddWebPageComponent(origWebPage.URL, X, Y, Height, Width);
					newWebPage.CopyPropertiesFrom(origWebPage, offset);
					return newWebPage;
				case ComponentType.Gauge:
					Gauge origGauge = (Gauge)fromComp;
					Gauge newGauge = Controller.AddGaugeComponent(false, X, Y, Height, Width);
					newGauge.CopyPropertiesFrom(origGauge, offset);
					return newGauge;
				case ComponentType.Chart:
					Chart newChart = Controller.AddChartComponent(false, X, Y, 260, 400);
					Chart origChart = (Chart)fromComp;
					newChart.CopyPropertiesFrom(origChart, offset);
					Controller.CopyChart(origChart, newChart);
					return newChart;
				default:
					return null;
			}
		}

		private void splitContainer_Resize(object sender, EventArgs e)
		{
			updateDashboardSize();
		}

		/// <summary>
		/// Makes the work surface at least as large as both the split container and the farthest
		/// component edge. When only one axis overflows, the other is reduced by the scroll bar's
		/// thickness. With an 868x470 container, Panel1 658 wide and components reaching 900x300,
		/// the height becomes 470 minus the horizontal scroll bar height.
		/// </summary>
		internal void updateDashboardSize()
		{
			int maxsizeX = 0, maxsizeY = 0;
			foreach (BaseComponent comp in Controller.DashboardObject.Components)
			{
				int tmpX = comp.X + comp.Width;
				int tmpY = comp.Y + comp.Height;
				if (tmpX > maxsizeX)
				{
					maxsizeX = tmpX;
				}
				if (tmpY > maxsizeY)
				{
					maxsizeY = tmpY;
				}
			}
			if (maxsizeX < splitContainer.Size.Width)
			{
				maxsizeX = splitContainer.Size.Width;
			}
			if (maxsizeY < splitContainer.Size.Height)
			{
				maxsizeY = splitContainer.Size.Height;
			}

			if (maxsizeY == splitContainer.Size.Height)
			{
				if (maxsizeX > splitContainer.Panel1.Size.Width)
				{
					maxsizeY -= SystemInformation.HorizontalScrollBarHeight;
				}
			}
			if (maxsizeX == splitContainer.Size.Width)
			{
				if (maxsizeY > splitContainer.Size.Height)
				{
					maxsizeX -= SystemInformation.VerticalScrollBarWidth;
				}
			}
			this.PnlWorkSurface.MinimumSize = new Size(maxsizeX, maxsizeY);
		}

		private void PnlWorkSurface_Scroll(object sender, ScrollEventArgs e)
		{
			PnlWorkSurface.Invalidate();
		}

		private void frmDesign_FormClosed(object sender, FormClosedEventArgs e)
		{

		}

		private void frmDesign_Resize(object sender, EventArgs e)
		{
			// the only way I could get this to refresh
			try
			{
				// The property grid is refreshed only while it shows the dashboard itself. Any
				// exception during the refresh is swallowed.
				if (this.propertyGrid.SelectedObject != null)
				{
					if (this.propertyGrid.SelectedObject == Controller.DashboardObject)
					{
						this.propertyGrid.Refresh();
					}
				}
			}
			catch (Exception)
			{
			}
		}

		private void tsChangeSystemMenu_Click(object sender, EventArgs e)
		{
			this.PnlWorkSurface.Invalidate();
			SEQUEL.Dashboard.frmChangeSystem frmChangeSystem = new SEQUEL.Dashboard.frmChangeSystem();
			// Modal. The dashboard is reloaded only when the dialog reports that objects changed.
			frmChangeSystem.LoadComponents(Controller);
			frmChangeSystem.ShowDialog();
			if (frmChangeSystem.ObjectsChangedFlag)
			{
				Controller.ReloadTempDashboard();
			}
		}

		private void tsSequelResultsModeMenu_Click(object sender, EventArgs e)
		{
			// The toggle reads the menu text. Both the initial text and the exit text start with
			// "Enter".
			if (tsSequelResultsModeMenu.Text.StartsWith("Enter"))
			{
				// clear anything selected
				UnselectAllComponents();
				UpdateSelectedDashboardComponents();
				PnlWorkSurface.Invalidate();
				// Locks the mouse mode so that every hook handler passes clicks through to the
				// sequel objects' grids. Only the Reset below can release it.
				mouseMoveMode = EnumMouseMoveMode.SelectingGridCells;
				this.tsSequelResultsModeMenu.Text = "Exit Sequel Results Edit Mode";
				this.Text = Controller.DashboardObject.DashboardTitle + "       *** Sequel Results Mode ***";
			}
			else
			{
				// Reset releases the lock. Each sequel object's grid selection is then cleared.
				mouseMoveMode = EnumMouseMoveMode.Reset;
				this.tsSequelResultsModeMenu.Text = "Enter Sequel Results Edit Mode";
				this.Text = Controller.DashboardObject.DashboardTitle;
				foreach (BaseComponent comp in Controller.DashboardObject.Components)
				{
					if (comp.Type == ComponentType.SequelObject)
					{
						SequelObjectUi c = (SequelObjectUi)comp;
						c.ClearGridSelection();
					}
				}
			}
		}

		private void panel1_Scroll(object sender, ScrollEventArgs e)
		{

		}

		private void PnlWorkSurface_LocationChanged(object sender, EventArgs e)
		{

		}

		private void panel1_ClientSizeChanged(object sender, EventArgs e)
		{

		}

		private void frmDesign_ResizeBegin(object sender, EventArgs e)
		{

		}



	}
}
