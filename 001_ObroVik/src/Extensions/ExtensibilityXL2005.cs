/*
 * Draws and drives a thin splitter window beside a docked form, which the user drags to resize the
 * form or clicks and double-clicks to collapse or restore it. ObdelixSplitter computes its screen
 * rectangle from the form's ScreenPos and layout in RecalcScreenPosition and paints through an
 * off-screen bitmap in DrawSplitter. Its WndProc tracks button down, move and up; in traverse mode
 * an inverted strip follows the mouse and the offset is applied on release through DeltaX/DeltaY
 * and the app window's ObdelixRefresh, while dragging mode applies it on every move. The
 * subclasses change background, border sides, thickness and Z-order per host value, and
 * ObdelixSplitterButton keeps the button's rectangle and state and paints its gradient.
 * ObdelixTaskPaneButton separately holds a rectangle, state and index, and raises events for
 * clicks and enable queries.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ObroVik.Extensions {

#region OBDELIXSplitter.cs

	/// <summary>
	/// Represents a splitter control.
	/// </summary>
	/// <remarks>
	/// Base class for the internal splitter-controls.
	/// </remarks>
	internal class ObdelixSplitter: ObdelixTheme {
		/// <summary>
		/// Nonzero only around an ObdelixRefresh call: it is set on release in DrawMoveSplitter or
		/// per move in dragging mode, and is reset to 0 straight after the refresh.
		/// </summary>
		internal int DeltaX; //The difference in X coordinates after movement.
		internal int DeltaY; //The difference in Y coordinates after movement.
		/// <summary>
		/// Set on every WM_LBUTTONDOWN; on release it is cleared only when a split move was in
		/// progress.
		/// </summary>
		internal bool fMouseDown; //The parameter is set when the mouse button is pressed.
		internal bool fSplitMove; //Indicates that the splitter is moving.
		/// <summary>
		/// Offset, relative to the splitter, at which the inverted strip was last drawn; reset to
		/// 0,0 on button down so the first strip covers the splitter itself.
		/// </summary>
		internal System.Drawing.Point OldPos;
		internal bool fVisible; //Visibility of the splitter-control.
		/// <summary>
		/// Splitter Left/Top captured at button down; DrawMoveSplitter subtracts it to get DeltaX
		/// and DeltaY.
		/// </summary>
		internal System.Drawing.Point TopDown;
		internal ObdelixSplitterButton fButton; //The content of a splitter control.
		internal uint SpltDC = 0; //Device context. It isn't used.
		/// <summary>
		/// Filled by RecalcScreenPosition; its x, y, cx, cy and flags go to
		/// SetWindowPosAndRestoreStyle in the constructor.
		/// </summary>
		internal WindowsAPI.WINDOWPOS ScreenPos = new WindowsAPI.WINDOWPOS();	//Position of a splitter control.
		/// <summary>
		/// Splitter window rectangle in screen coordinates, taken at button down; with ParentRect
		/// it locates the inverted strip inside the parent window's DC.
		/// </summary>
		internal WindowsAPI.RECT MoveRect;
		internal WindowsAPI.RECT ParentRect;
		/// <summary>
		/// Drag limits filled by GetClipRect and checked in VerifyConstrains.
		/// </summary>
		internal WindowsAPI.RECT ClipRect;
		internal OBDELIXForm fObdelixControl = null; //OBDELIXForm for which the given splitter-control is constructed.
		/// <summary>
		/// With traverse, moves draw only an inverted outline and the form is resized on release;
		/// with dragging, the form is refreshed on each mouse move.
		/// </summary>
		internal ObdelixSplitMotion SplitMotion = ObdelixSplitMotion.traverse;
		private nint _obdelixHandle = IntPtr.Zero; //Splitter handle.
		/// <summary>
		/// Guards the dragging branch of WM_MOUSEMOVE: Application.DoEvents there can dispatch more
		/// mouse moves into this WndProc, and while the flag is set they do nothing.
		/// </summary>
		private bool SplitterDragging = false;

		/// <summary>
		/// Constructs a splitter control.
		/// </summary>
		/// <param name="ObdelixForm">The form for which the given splitter control is constructed.</param>
		public ObdelixSplitter(OBDELIXForm ObdelixForm) { //Constructs a splitter.
			OldPos =  new Point(0, 0);
			fObdelixControl = ObdelixForm;
			fMouseDown = false;
			// Reading ObdelixHandle creates the window here, and it starts under the desktop; Show
			// later moves it under the app window's parent.
			WindowsAPI.SetParent(this.ObdelixHandle, WindowsAPI.GetDesktopWindow());
			base.Visible = false;
			fVisible = false;
			// Size starts as a square of Depth.Normal; RecalcScreenPosition then computes the real
			// rectangle that the next call applies.
			Height = Depth.Normal;
			Width = Depth.Normal;
			// RecalcScreenPosition reads fObdelixControl fields unguarded, so the form passed in
			// must be non-null for construction to complete.
			RecalcScreenPosition();
			WindowsAPI.SetWindowPosAndRestoreStyle(ObdelixHandle, PositionInZOrder, ScreenPos.x, ScreenPos.y, ScreenPos.cx, ScreenPos.cy, ScreenPos.flags);			
			if (ObdelixForm != null) 
				ObdelixForm.fSplitter = this;
			// The button is created last; DrawSplitter and WndProc read fButton whenever
			// EnableSize is false.
			fButton = new ObdelixSplitterButton(this);
		}

		protected override System.Windows.Forms.CreateParams CreateParams {
			get {
				System.Windows.Forms.CreateParams cps = base.CreateParams;
				// Replaces, rather than adds to, the base style bits, leaving only WS_CHILD, so
				// the window is not visible on creation.
				cps.Style = (int)(WindowStyles.WS_CHILD);
				return cps;
			}
		}
		internal nint ObdelixHandle {
			get {
				// Caches the handle on first use; reading Handle forces window creation if it
				// doesn't exist yet.
				if (_obdelixHandle == IntPtr.Zero)
					_obdelixHandle = this.Handle;
				return _obdelixHandle;
			}
		}
		/// <summary>
		/// Disposes of any resources, own or inherited, associated with this control.
		/// </summary>
		public void Dispose () {			
			// Drops the button reference before the base control releases the window.
			fButton = null;
			base.Dispose ();
		}
		/// <summary>
		/// Gets the window after which the splitter is placed in the Z order.
		/// </summary>
		internal virtual nint PositionInZOrder {
			get { 
				// Handle value 1 is used when there is no form or its window is hidden; otherwise
				// the splitter is placed right after the form's window.
				nint win_res = (IntPtr)(1);
				if (fObdelixControl != null) {
					if (WindowsAPI.IsWindowVisible(fObdelixControl.ObdelixHandle))
						win_res = fObdelixControl.ObdelixHandle;
				}
				return win_res;
			}
		}
		internal virtual uint BorderSides {
			get {
				// Bit mask of bordered edges, read in WM_NCCALCSIZE as 1 left, 2 top, 4 right, 8
				// bottom; 0x0f marks all four, but with BorderWidth 0 nothing is inset.
				return 0x0f;
			}
		}
		internal virtual int BorderWidth {
			get {
				return 0;
			}
		}
		internal virtual ObdelixSplitterDepth Depth {
			get {
				ObdelixSplitterDepth depth;
				// Thickness in pixels across the splitter: 4 normally and 5 when the form region
				// is minimized.
				depth.Normal = 4;
				depth.Collapsed = 5;
				return depth;
			}
		}
		/// <summary>
		/// Calculates the coordinates of a new region of the resizing of the area.
		/// </summary>
		internal void GetClipRect() {
			WindowsAPI.WINDOWPOS win_pos = new WindowsAPI.WINDOWPOS();
			// Unmanaged copy of win_pos sent with the message so the app window can fill it in;
			// freed in the finally block.
			nint ptr = ObdelixMarshal.NewPtr(win_pos);
			try{
				if (fObdelixControl.appWindow != null)
					WindowsAPI.GetWindowRect(fObdelixControl.appWindow.Parent, out ParentRect);
				// Asks the app window for its position with a custom message; the buffer is read
				// back only when the reply is 77.
				nint win_res = (nint)WindowsAPI.SendMessage(fObdelixControl.appWindow.Handle, (int)SubclassMessages.msgGetAppWindowPos, (IntPtr)0, ptr);
				if ((int)win_res != 77) {
					// Any other reply falls back to a 1024x768 area at 0,0.
					win_pos.x = 0;
					win_pos.y = 0;
					win_pos.cx = 1024;
					win_pos.cy = 768;
				}
				else {
					win_pos = ObdelixMarshal.PtrToWINDOWPOS(ptr);
				}
				ClipRect.Left = win_pos.x;
				ClipRect.Top = win_pos.y;
				// The reply (or the fallback) holds a position and a size, so they are turned into
				// edges here, e.g. x=50, cx=800 gives Left 50 and Right 850.
				ClipRect.Right = win_pos.cx + win_pos.x;
				ClipRect.Bottom = win_pos.cy + win_pos.y;
			}
			finally {
				Marshal.FreeHGlobal(ptr);
			}
		}
		/// <summary>
		/// Checks the constraint on the coordinate change.
		/// </summary>
		/// <param name="MOffset">The displacement.</param>
		/// <returns>True if the displaced splitter doesn't go off the screen.</returns>
		internal bool VerifyConstrains(Point MOffset) {
			bool res = false;
			// Margin kept from the clip edges for horizontal splitters: 10 px, or the pane header
			// height once the container holds enough forms to show a header.
			int GO = 10;
			if (fObdelixControl.ContainerForm != null) {
				if (fObdelixControl.ContainerForm.ListForm.Count >= fObdelixControl.MinFormOnContainerWhenShowHeader) {
					GO = this.fObdelixControl.ContainerForm.Pane.HeaderHeight;
				}
			}
			// Client layout matches no case, so res stays false and the splitter never moves.
			switch (fObdelixControl.ObdelixLayout) {
				case OBDELIXWindowLayout.Left:
				case OBDELIXWindowLayout.Right:
					// Vertical splitters always keep a fixed 10 px margin; for example
					// ClipRect.Left 0, Left 100 and X -95 gives 5 > 10, which is false, so the
					// move is rejected.
					res = this.Left  + MOffset.X > this.ClipRect.Left + 10 && this.Right + MOffset.X < this.ClipRect.Right - 10;
					break;
				case OBDELIXWindowLayout.Top:
				case OBDELIXWindowLayout.Bottom:
					res = this.Top + MOffset.Y > this.ClipRect.Top + GO && this.Bottom + MOffset.Y < this.ClipRect.Bottom - GO;
					break;
			}	
			return res;
		}
		/// <summary>
		/// Gets and sets the visibility of the splitter.
		/// </summary>
		public bool Visible {
			get {
				return fVisible;
			}
			set {
				// Acts only on a real change; Show and Hide keep fVisible in step.
				if (fVisible != value) {
					if (value) 
						Show();
					else 
						Hide();
				}
			}
		}			
		/// <summary>
		/// Recalculates the position of the splitter.
		/// </summary>
		internal void RecalcScreenPosition() {
			// GO is the pane header height when a header is shown; Left/Right splitters grow
			// upward by it so they span the header too.
			int GO = 0;
			if (fObdelixControl.ContainerForm != null) {
				if (fObdelixControl.ContainerForm.ListForm.Count >= fObdelixControl.MinFormOnContainerWhenShowHeader) {
					GO = fObdelixControl.ContainerForm.Pane.HeaderHeight;
				}
			}
			// SW is the thickness across the splitter, taken from Depth for the current region
			// state.
			int SW = Depth.Normal;
			if (fObdelixControl.FormRegion.State == ObdelixRegionState.ssMinimize)
				SW = Depth.Collapsed;
			// EN is 0 when minimized with sizing disabled, which drops the form's extent and the
			// header extension from the position, so the splitter sits at the form's near edge.
			int EN = 1;
			if ((fObdelixControl.FormRegion.State == ObdelixRegionState.ssMinimize) && (!fObdelixControl.EnableSize))
				EN = 0;
			WindowsAPI.WINDOWPOS control_pos = this.fObdelixControl.ScreenPos;
			switch (fObdelixControl.ObdelixLayout) {
				case OBDELIXWindowLayout.Client:
					ScreenPos.x = control_pos.x;
					ScreenPos.y = control_pos.y;
					ScreenPos.cx = 0;
					ScreenPos.cy = 0;
					Cursor = System.Windows.Forms.Cursors.Default;
					break;
				case OBDELIXWindowLayout.Left:
					// Placed just past the form's right edge: x 100 and cx 200 give 300, or 100
					// when EN is 0.
					ScreenPos.x = control_pos.x + control_pos.cx * EN;
					ScreenPos.y = control_pos.y;
					ScreenPos.cx = SW;
					ScreenPos.cy = control_pos.cy;
					// Example: form y 50, cy 400 and GO 20 give a splitter from y 30 with height
					// 420.
					ScreenPos.y = ScreenPos.y - GO * EN;
					ScreenPos.cy = ScreenPos.cy + GO * EN;
					Cursor = System.Windows.Forms.Cursors.VSplit;
					break;
				case OBDELIXWindowLayout.Right:
					// Sits SW pixels left of the form; when minimized with sizing disabled cx is
					// added back, moving it onto the form's far side.
					ScreenPos.x = control_pos.x - SW;
					if ((fObdelixControl.FormRegion.State == ObdelixRegionState.ssMinimize) && (!fObdelixControl.EnableSize)) {
						ScreenPos.x = ScreenPos.x + control_pos.cx;
					}
					ScreenPos.y = control_pos.y;
					ScreenPos.cx = SW;
					ScreenPos.cy = control_pos.cy;
					ScreenPos.y = ScreenPos.y - GO * EN;
					ScreenPos.cy = ScreenPos.cy + GO * EN;
					Cursor = System.Windows.Forms.Cursors.VSplit;
					break;
				case OBDELIXWindowLayout.Top:
					ScreenPos.x = control_pos.x;
					ScreenPos.y = control_pos.y + control_pos.cy * EN;
					ScreenPos.cx = control_pos.cx;
					ScreenPos.cy = SW;
					Cursor = System.Windows.Forms.Cursors.HSplit;
					break;
				case OBDELIXWindowLayout.Bottom:
					ScreenPos.x = control_pos.x;
					// Sits above the form and above its header; the minimized, size-disabled case
					// adds cy to move it down by the form's height.
					ScreenPos.y = control_pos.y - SW - GO * EN;
					if ((fObdelixControl.FormRegion.State == ObdelixRegionState.ssMinimize) && (!fObdelixControl.EnableSize)) {
						ScreenPos.y = ScreenPos.y + control_pos.cy;
					}
					ScreenPos.cx = control_pos.cx;
					ScreenPos.cy = SW;
					Cursor = System.Windows.Forms.Cursors.HSplit;
					break;
			}
			// EnableSize forces the default cursor; in that case WndProc also skips all splitter
			// mouse handling.
			if (fObdelixControl.EnableSize)
				Cursor = System.Windows.Forms.Cursors.Default;
			int FS = 0;
			// FS is always 0 here; when PositionInZOrder is 0, as in ObdelixSplitterOE,
			// SWP_NOZORDER keeps the current Z-order.
			if (PositionInZOrder != (IntPtr)0) {
				ScreenPos.flags = (int)SetWindowPosFlags.SWP_NOACTIVATE | FS;
			}
			else {
				ScreenPos.flags = (int)SetWindowPosFlags.SWP_NOACTIVATE | (int)SetWindowPosFlags.SWP_NOZORDER | FS;
			}
		}
		/// <summary>
		/// Paints a strip with PATINVERT on the window DC of appWindow.Parent, at MoveRect shifted
		/// by aPos and made relative to ParentRect; drawing the same strip twice restores the
		/// pixels, which is how WndProc erases the previous outline.
		/// </summary>
		internal virtual void DrawMoveSplitter(Point aPos, bool MoveSplitter) {
			nint thisdC = WindowsAPI.GetWindowDC(fObdelixControl.appWindow.Parent);
			try {
				switch (fObdelixControl.ObdelixLayout) {
					case OBDELIXWindowLayout.Left:
					case OBDELIXWindowLayout.Right:
						int cli_Width = this.ClientRectangle.Width;
						WindowsAPI.PatBlt(thisdC, this.MoveRect.Left + aPos.X - this.ParentRect.Left, this.MoveRect.Top - this.ParentRect.Top, cli_Width + 1, this.Height, WindowsAPI.PATINVERT);
						break;
					case OBDELIXWindowLayout.Top:
					case OBDELIXWindowLayout.Bottom:
						int cli_Height = this.ClientRectangle.Height;
						WindowsAPI.PatBlt(thisdC, this.MoveRect.Left - this.ParentRect.Left, this.MoveRect.Top + aPos.Y - this.ParentRect.Top, this.Width, cli_Height + 1, WindowsAPI.PATINVERT);
						break;
				}
				// Example for a vertical splitter: Left 300, aPos.X 40 and TopDown.X 300 give
				// DeltaX 40; DeltaY stays 0 unless Top changed since button down.
				if (MoveSplitter) {
					switch (fObdelixControl.ObdelixLayout) {
						case OBDELIXWindowLayout.Left:
						case OBDELIXWindowLayout.Right:
							DeltaX = this.Left + aPos.X - this.TopDown.X;
							DeltaY = this.Top - this.TopDown.Y;
							break;
						case OBDELIXWindowLayout.Top:
						case OBDELIXWindowLayout.Bottom:
							DeltaX = this.Left - this.TopDown.X;
							DeltaY = this.Top + aPos.Y - this.TopDown.Y;
							break;
					}
				}
				int res = WindowsAPI.ReleaseDC(fObdelixControl.appWindow.Parent, thisdC);
			}
			catch (Exception e) {
				Log.AddException(e.Message, "ObdelixSplitter.DrawMoveSplitter");
				// Logged with the method name, then rethrown so the caller still sees the failure.
				throw e;
			}
		}
		protected virtual void DrawSplitterBackGround(Graphics gr) {
			if (gr != null) {
				// Values 9, 10, 106 and 107 draw a plain fill; 11 draws themed except for an
				// inspector; any value without a case draws no background.
				switch (fObdelixControl.fHostVersion) {
					case 9:
					case 10:
					case 106: 
					case 107: 
						DrawBackGround(gr, new Rectangle(0, 0, this.Width, this.Height), DrawMode.drwSimple);
						break;
					case 11:
						DrawMode dm = DrawMode.drwThemed;
						if (fObdelixControl.IsInspector())
							dm = DrawMode.drwSimple;
						DrawBackGround(gr, new Rectangle(0, 0, this.Width, this.Height), dm);
						break;
					case 12:
						if (fObdelixControl.IsInspector()) {
							DrawBackGround(gr, new Rectangle(0, 0, this.Width, this.Height), DrawMode.drwThemed);
							break;
						}
						// Walks up the parents until the window directly below fHostHandle; if
						// fHostHandle is never reached, prev_w ends as the topmost ancestor.
						nint w = WindowsAPI.GetParent(ObdelixHandle);
						nint prev_w = w;
						while ((w != fObdelixControl.fHostHandle) && (w != IntPtr.Zero)) {
							prev_w = w;
							w = WindowsAPI.GetParent(w);
						}
						WindowsAPI.RECT wndRect;
						WindowsAPI.GetWindowRect(ObdelixHandle, out wndRect);
						WindowsAPI.RECT parRect;
						WindowsAPI.GetWindowRect(prev_w, out parRect);
						// Splitter rectangle made relative to that ancestor, so the transparent
						// background lines up with the ancestor's full height.
						WindowsAPI.OffsetRect(ref wndRect, -parRect.Left, -parRect.Top);
						DrawTransBackGround(gr, parRect.Bottom - parRect.Top, WindowsAPI.GetNetRect(wndRect), this.fWndColor.Background, this.fWndColor.Shadow);
						break;

				}
			}
		}
		/// <summary>
		/// Hook called before the background is drawn; subclasses draw borders straight onto the
		/// window, not into the bitmap.
		/// </summary>
		internal virtual void DrawSplitterFrame() {
		} 
		/// <summary>
		/// Draws the splitter contents.
		/// </summary>
		internal void DrawSplitter() {			
			Bitmap grBitmap = null;
			Graphics gr = null;
			// Nothing is drawn for a zero-size window.
			if (Width == 0 || Height == 0) {
				return;
			}
			try {
				// One pixel larger than the window; everything but the frame is painted here and
				// copied to the window in one DrawImage to avoid flicker.
				grBitmap = new Bitmap(Width + 1, Height + 1);
				thisGraphics = this.CreateGraphics();
				gr = Graphics.FromImage(grBitmap);
				this.DrawSplitterFrame();
				this.DrawSplitterBackGround(gr);
				// The button is drawn only when sizing is disabled, the same condition under which
				// WndProc handles clicks on it.
				if (!fObdelixControl.EnableSize) {
					fButton.Layout = fObdelixControl.ObdelixLayout;
					switch (fObdelixControl.FormRegion.State) {
						case ObdelixRegionState.ssNormal:
							switch (fButton.Layout) {
								case OBDELIXWindowLayout.Left:
								case OBDELIXWindowLayout.Right:
									// A 3x36 button centered along the splitter needs a length of
									// at least 36; Height 100 puts it at y 32 to 68, and smaller
									// heights get an empty rectangle that Paint skips.
									if (Height / 2 >= 18) {
										fButton.BoundsRect = new Rectangle(0, Height / 2 - 18, 3, 36);
									}
									else
										fButton.BoundsRect = new Rectangle();
									break;
								case OBDELIXWindowLayout.Top:
								case OBDELIXWindowLayout.Bottom:
									if (Width / 2 >= 18) {
										fButton.BoundsRect = new Rectangle(Width / 2 - 18, 0, 36, 3);
									}
									else
										fButton.BoundsRect = new Rectangle();
									break;
							}
							break;
						case ObdelixRegionState.ssMinimize:
							// When minimized, the whole client area acts as the button.
							fButton.BoundsRect = this.ClientRectangle;
							break;
					}
					fButton.Paint(gr);
				}
			}
			catch (Exception e) {
				Log.AddException(e.Message, "ObdelixSplitter.DrawSplitter");
				throw e;
			}
			finally {
				gr.Dispose();
				// The bitmap is copied to the window in finally, so whatever was painted before an
				// exception still shows.
				thisGraphics.DrawImage(grBitmap, 0, 0);
				thisGraphics.Dispose();
				grBitmap.Dispose();
			}
		}
		/// <summary>
		/// Splitter window function. Used to track the events of the control.
		/// Moves the splitter with the mouse and handles the splitter button.
		/// </summary>
		protected override void WndProc(ref System.Windows.Forms.Message m) {
			try {
				// Background erase is suppressed; DrawSplitter covers the whole window, as
				// OnPaintBackground does nothing.
				if (m.Msg == (int)WindowMessages.WM_ERASEBKGND) {
					m.Result = (IntPtr)0;
					return;
				}
				// With sizing enabled every message goes straight to the base handler.
				if (!fObdelixControl.EnableSize) {
					switch (m.Msg) {
						case (int)WindowMessages.WM_NCCALCSIZE: 
							// A nonzero wParam means lParam points to the calc-size structure; the
							// base fills it first, then each edge flagged in BorderSides is inset
							// by BorderWidth, e.g. mask 5 and width 1 trim 1 px left and right.
							if (m.WParam.ToInt32() > 0) {
								base.WndProc(ref m);
								WindowsAPI.NCCalcSizePARAM np = new WindowsAPI.NCCalcSizePARAM(); //Structure for resizing the client area.
								np = (WindowsAPI.NCCalcSizePARAM)Marshal.PtrToStructure(m.LParam, typeof(WindowsAPI.NCCalcSizePARAM));
								if ((BorderSides & 1) != 0) 
									np.rect0.Left += BorderWidth;
								if ((BorderSides & 2) != 0) 
									np.rect0.Top += BorderWidth;
								if ((BorderSides & 4) != 0) 
									np.rect0.Right -= BorderWidth;
								if ((BorderSides & 8) != 0) //Border at the bottom.
									np.rect0.Bottom -= BorderWidth;
								Marshal.StructureToPtr(np, m.LParam, false);
								// Returns here so the base handler doesn't run a second time on
								// the adjusted structure.
								return;
							}
							break;
						case (int)WindowMessages.WM_WINDOWPOSCHANGED: //Size change:
							// Posts a repaint after every move or resize.
							WindowsAPI.PostMessage (ObdelixHandle, (int)WindowMessages.WM_PAINT, IntPtr.Zero, IntPtr.Zero);
							break;
						case (int)WindowMessages.WM_MOUSELEAVE:
							// Drops the focused or pressed look when the mouse leaves.
							if (fButton.State != ObdelixItemState.isUp) {
								fButton.State = ObdelixItemState.isUp;
								this.DrawSplitter ();
							}
							break;
						case (int)WindowMessages.WM_SETCURSOR:
							if (fButton.IsCursor()) {
								int m_Result;
								m_Result = (int)m.LParam;
								// Keeps bits 16 to 30 of lParam and sets the low word to 3 before
								// the base handler sees the message.
								m_Result = (int)m_Result & 0x7FFF0000 | 0x0003;
								m.LParam = (IntPtr)m_Result;
								if (fButton.State != ObdelixItemState.isFocused) {
									fButton.State = ObdelixItemState.isFocused;
									DrawSplitter ();
								}
							}
							else {
								if (fButton.State != ObdelixItemState.isUp) {
									fButton.State = ObdelixItemState.isUp;
									this.DrawSplitter ();
								}
							}
							break;
						case (int)WindowMessages.WM_LBUTTONDOWN:
							fMouseDown = true;
							fSplitMove = false;
							// A click on the button only presses it if WM_SETCURSOR has already
							// focused it.
							if (fButton.IsCursor()) {
								if (fButton.State == ObdelixItemState.isFocused) {
									fButton.State = ObdelixItemState.isPressed;
									this.Refresh ();
								}
							}
							else {
								// Starting a split move records the start position, drag limits
								// and window rectangle, then in traverse mode draws the first
								// strip at zero offset.
								OldPos = new Point ( 0, 0 );
								TopDown = new Point(Left, Top);
								GetClipRect();
								WindowsAPI.GetWindowRect (this.ObdelixHandle, out MoveRect);
								fSplitMove = true;
								if (SplitMotion != ObdelixSplitMotion.dragging)
									this.DrawMoveSplitter(OldPos, false);
							}
							break;
						case (int)WindowMessages.WM_LBUTTONDBLCLK:
							// Double-click toggles the form's region state and skips the base
							// handler.
							fObdelixControl.SetFormRegionState();
							return;
						case (int)WindowMessages.WM_LBUTTONUP:
							// Ignores a release with no preceding press in this window.
							if (!fMouseDown)
								return;
							try {
								// Host window updates are locked while the state changes, and the
								// finally block always unlocks with a zero handle.
								WindowsAPI.APILockWindowUpdate(fObdelixControl.fHostHandle);
								if (fButton.IsCursor()) {
									// Only a release over a pressed button counts as a click,
									// toggling the region state.
									if (fButton.State == ObdelixItemState.isPressed) {
										fButton.State = ObdelixItemState.isUp;
										fObdelixControl.SetFormRegionState();
									}
								}
								else {
									if (fSplitMove) {
										fMouseDown = false;
										if (SplitMotion != ObdelixSplitMotion.dragging) {
											// Drawing at the last offset again erases the XOR
											// strip and computes DeltaX and DeltaY, which
											// ObdelixRefresh reads before they are reset to 0.
											this.DrawMoveSplitter (OldPos, true);
											WindowsAPI.APILockWindowUpdate(fObdelixControl.appWindow.Parent);
											fObdelixControl.fAppWindow.ObdelixRefresh();
										}
										// Reset so the deltas are zero outside the refresh.
										DeltaX = 0;
										DeltaY = 0;
									}
								}
							}
							finally {
								WindowsAPI.APILockWindowUpdate(IntPtr.Zero);
							}
							break;
						case (int)WindowMessages.WM_MOUSEMOVE:
							if (!fButton.IsCursor()) {
								// Requires wParam to equal exactly MK_LBUTTON, so moves with
								// Shift, Ctrl or another button held are ignored.
								if ((int)m.WParam == (int)MouseKeyFlags.MK_LBUTTON) {
									if ((fMouseDown) && (fSplitMove)) {
										// Cursor position in client coordinates from the low and
										// high words, cast to short so positions left of or above
										// the splitter stay negative; it is used as the strip's
										// offset from the splitter's origin.
										Point MOffset = new Point((short)(int)m.LParam, (short)((int)m.LParam >> 16));
										if (this.VerifyConstrains(MOffset)) {
											if (SplitMotion != ObdelixSplitMotion.dragging) {
												// Erases the old strip by inverting it again, then
												// draws the new one.
												this.DrawMoveSplitter(OldPos, false);
												this.DrawMoveSplitter(MOffset, false);
												OldPos = MOffset;
											}
											else {
												if (!SplitterDragging) {
													this.SplitterDragging = true;
													this.DeltaX = MOffset.X;
													this.DeltaY = MOffset.Y;
													fObdelixControl.fAppWindow.ObdelixRefresh();
													// Lets the refresh take effect before the deltas are
													// cleared.
													Application.DoEvents();
													this.DeltaX  = 0;
													this.DeltaY  = 0;
													this.SplitterDragging = false;
												}
											}
										}
									}
								}
							}
							break;
					}
				}
				base.WndProc(ref m);			
			}
			catch (Exception e) {
				// Logs the message, wParam and lParam in hex, then rethrows.
				Log.AddException(e.Message, "OBDELIXSplitter.WndProc(" + 
					string.Format("{0:x}", m.Msg) + "; " + 
					string.Format("{0:x}", (int)m.WParam) + "; " +
					string.Format("{0:x}", (int)m.LParam) + ")"
					);
				m.Result = IntPtr.Zero;
				throw e;
			}
		}

		/// <summary>
		/// Shows the splitter on the screen.
		/// </summary>
		public virtual void Show() {
			// Re-parented as a sibling of the app window, then placed in Z-order without moving or
			// sizing when PositionInZOrder is nonzero.
			WindowsAPI.SetParent(ObdelixHandle, WindowsAPI.GetParent(fObdelixControl.fAppWindow.Handle));
			if (PositionInZOrder != (IntPtr)0)
				WindowsAPI.SetWindowPosAndRestoreStyle(ObdelixHandle, PositionInZOrder, 0, 0, 0, 0, 
					(int)(SetWindowPosFlags.SWP_NOACTIVATE | SetWindowPosFlags.SWP_NOSIZE | SetWindowPosFlags.SWP_NOMOVE));
			// Becomes visible and paints only if the window isn't already visible.
			if (!WindowsAPI.IsWindowVisible(ObdelixHandle)) {
				base.Visible = true;
				fVisible = true;
				DrawSplitter();
			}
		}
		/// <summary>
		/// Hides the splitter.
		/// </summary>
		public void Hide() {
			base.Hide();
			fVisible = false;
			// SetParent with a null parent detaches the window from the host's tree; Show attaches
			// it again.
			WindowsAPI.SetParent(ObdelixHandle, IntPtr.Zero);
		}
		protected override void OnPaint(PaintEventArgs e) {
			// All painting goes through DrawSplitter; the base OnPaint isn't called, so no Paint
			// event is raised.
			this.DrawSplitter();
		}
		protected override void OnPaintBackground(PaintEventArgs pevent) {
			//One does not need to repaint the background.
			//The background image is drawn onto the buffer in the Paint.			
		}

		private void InitializeComponent() {
			this.SuspendLayout();
			// 
			// OBDELIXSplitter
			// 
			this.BackColor = System.Drawing.SystemColors.ActiveCaption;
			this.ResumeLayout(false);
		}
	}



	/// <summary>
	/// Used in order to draw the splitter for the Excel host-application.
	/// </summary>
	internal class ObdelixSplitterXL: ObdelixSplitter {
		public ObdelixSplitterXL(OBDELIXForm ObdelixForm): base(ObdelixForm){
		}
		protected override void DrawSplitterBackGround(Graphics gr) {
			if (gr != null){
				// Host values 11 and 12 get a plain or themed fill; every other value uses the
				// base rules.
				switch (fObdelixControl.fHostVersion)
				{
					case 11:
						DrawBackGround( gr, new Rectangle(0, 0, this.Width, this.Height), DrawMode.drwSimple);
						break;
					case 12:
						DrawBackGround( gr, new Rectangle(0, 0, this.Width, this.Height), DrawMode.drwThemed);
						break;
					default:
						base.DrawSplitterBackGround(gr);
						break;
				}
			}
		}
	}

	/// <summary>
	/// Used in order to draw the splitter.
	/// </summary>
	internal class ObdelixSplitterWD: ObdelixSplitter {
		public ObdelixSplitterWD(OBDELIXForm ObdelixForm): base(ObdelixForm) {
		}
		protected override void DrawSplitterBackGround(Graphics gr) {
			if (gr != null){
				// Same choice as ObdelixSplitterXL: plain for 11, themed for 12, otherwise the
				// base rules.
				switch (fObdelixControl.fHostVersion)
				{
					case 11:
                        DrawBackGround(gr, new Rectangle(0, 0, this.Width, this.Height), DrawMode.drwSimple);
						break;
					case 12:
						DrawBackGround( gr, new Rectangle(0, 0, this.Width, this.Height), DrawMode.drwThemed);
						break;
					default:
						base.DrawSplitterBackGround(gr);
						break;
				}
			}
		}
	}

	/// <summary>
	/// Used in order to draw the splitter for the Outlook host-application.
	/// </summary>
	internal class ObdelixSplitterOL: ObdelixSplitter {
		/// <summary>
		/// fItemType values for which BorderSides returns a border.
		/// </summary>
		private int[] explorerItems = new int[]{4, 5, 6, 7, 8, 9};
		public ObdelixSplitterOL(OBDELIXForm ObdelixForm): base(ObdelixForm)
		{
		}
		internal override void DrawSplitterFrame() {
            uint res = BorderSides;
			// A frame is drawn only when some edge is flagged; BorderWidth is always 1 here.
			if ((res > 0) && (BorderWidth > 0)) {
				WindowsAPI.RECT wndRect;
				WindowsAPI.GetWindowRect(ObdelixHandle, out wndRect);
				WindowsAPI.OffsetRect(ref wndRect, -wndRect.Left, -wndRect.Top);
				this.DrawFrameAPI(ObdelixHandle, this.BorderWidth, DrawMode.drwThemed, 0, res);
			}
			base.DrawSplitterFrame();
		}
		internal override uint BorderSides {
			get {
				uint result = 0;
				// Only host 11 with a listed item type and a Left/Right layout gets mask 2, the
				// top edge; every other case is 0, so no frame and no inset.
				if (this.fObdelixControl.fHostVersion == 11 && 
					System.Array.IndexOf(explorerItems, this.fObdelixControl.fItemType) >= 0) {
					switch (fObdelixControl.ObdelixLayout) {
						case OBDELIXWindowLayout.Left:
						case OBDELIXWindowLayout.Right:
							result = 2;
							break;

					}
				}
				return result;
			}
		}
		internal override int BorderWidth {
			get {
				return 1;
			}
		}
	}

	/// <summary>
	/// Used in order to draw the splitter with a border frame.
	/// </summary>
	internal class ObdelixSplitterOE: ObdelixSplitter {
		public ObdelixSplitterOE(OBDELIXForm ObdelixForm): base(ObdelixForm)
		{
			
		}

		internal override nint PositionInZOrder {
			get { 
				// Zero makes Show skip the Z-order call and RecalcScreenPosition add SWP_NOZORDER.
				return (IntPtr)0;
			}
		}
		internal override uint BorderSides {
			get {
				uint result = 0;
				// For host 107 with item type other than 27, a minimized splitter borders one edge
				// (Left 4 right, Right 1 left, Top 8 bottom, Bottom 2 top); a normal one borders
				// both long sides, 5 or 10.
				if (this.fObdelixControl.fHostVersion == 107 &&
					this.fObdelixControl.fItemType != 27)  
				{
					if (fObdelixControl.FormRegion.State == ObdelixRegionState.ssMinimize) {
						switch (fObdelixControl.ObdelixLayout) {
							case OBDELIXWindowLayout.Left:
								result = 4;
								break;
							case OBDELIXWindowLayout.Right:
								result = 1;
								break;
							case OBDELIXWindowLayout.Top:
								result = 8;
								break;
							case OBDELIXWindowLayout.Bottom:
								result = 2;
								break;
							default:
								break;
						}
					}
					else {
						switch (fObdelixControl.ObdelixLayout) {
							case OBDELIXWindowLayout.Left:
							case OBDELIXWindowLayout.Right:
								result = 5;
								break;
							case OBDELIXWindowLayout.Top:
							case OBDELIXWindowLayout.Bottom:
								result = 10;
								break;
							default:
								break;
						}
					}
				} 
				else
					result = base.BorderSides;
				return result;
			}
		}
		internal override int BorderWidth {
			get {
				if (this.fObdelixControl.fHostVersion == 107 &&
					this.fObdelixControl.fItemType != 27) 
					return 1;
				else
					return 0;
			}
		}
		internal override ObdelixSplitterDepth Depth {
			get {
				if (this.fObdelixControl.fHostVersion == 107 &&
					this.fObdelixControl.fItemType != 27) 
				{
					ObdelixSplitterDepth new_Depth;
					int kf = BorderWidth;
					// Grows by a border on each side: width 1 turns 4 into 6 and 5 into 7, leaving
					// the same inner thickness after WM_NCCALCSIZE insets.
					new_Depth.Normal = 4 + kf * 2;
					new_Depth.Collapsed = 5 + kf * 2;
					return new_Depth;
				}
				else
					return base.Depth;
			}
		}
		internal override void DrawSplitterFrame() {
			if (this.fObdelixControl.fHostVersion == 107 &&
				this.fObdelixControl.fItemType != 27) 
			{
				// Frame drawn only in the bordered case; the empty base hook is not called.
				this.DrawFrameAPI(ObdelixHandle, this.BorderWidth, DrawMode.drwThemed, 0, this.BorderSides); 
			}  
		}
	}

	/// <summary>
	/// Represents a button for a splitter.
	/// </summary>
	internal class ObdelixSplitterButton {
		private System.Drawing.Rectangle fBoundsRect; //Drawing area for the splitter button.
		protected ObdelixSplitter Owner; //ObdelixSplitter - owner for this button.
		private ObdelixItemState fState = ObdelixItemState.isUp; //Button state.
		private OBDELIXWindowLayout fLayout = OBDELIXWindowLayout.Left;
		public Color BtnColor = SystemColors.Control;
        private OfficeColors msoColor = new OfficeColors();
		/// <summary>
		/// Constructs the splitter button.
		/// </summary>
		public ObdelixSplitterButton(ObdelixSplitter AOwner) { //Constructs a splitter button.
			Owner = AOwner;
		}
		/// <summary>
		/// Gets or sets the state of the button.
		/// </summary>
		public ObdelixItemState State {
			get {
				return fState;
			}
			set {
				if (fState != value)
					fState = value;
			}
		}
		/// <summary>
		/// Gets or sets the bounding rectangle for the drawing region of the splitter button.
		/// </summary>
		public System.Drawing.Rectangle BoundsRect {
			get {
				return fBoundsRect;
			}
			set {
				fBoundsRect = value;
			}
		}
		/// <summary>
		/// Gets/sets the OBDELIX splitter-control's orientation.
		/// </summary>
		public OBDELIXWindowLayout Layout {
			get {
				return fLayout;
			}
			set {
				if (value != fLayout)
					fLayout = value;
			}
		}
		/// <summary>
		/// Integer step (Begin - End) / SplitSize times index added to EndColor; R 240 to 200 over
		/// 4 gives step 10, so index 0 is 200 and index 3 is 230; SplitSize is at least 1 from the
		/// Paint loop.
		/// </summary>
		private Color GDColor(Color BeginColor, Color EndColor, int index, int SplitSize) {
			int Rc = EndColor.R + ((BeginColor.R - EndColor.R)/SplitSize) * index;
			int Gc = EndColor.G + ((BeginColor.G - EndColor.G)/SplitSize) * index;
			int Bc = EndColor.B + ((BeginColor.B - EndColor.B)/SplitSize) * index;
			return System.Drawing.Color.FromArgb(Rc, Gc, Bc);
		}
		/// <summary>
		/// Draws the splitter button.
		/// </summary>
		public void Paint(Graphics grBitmap) {	
			if (BoundsRect.IsEmpty)
				return;
			if (Owner == null)
				return;
			// One stripe per pixel of splitter thickness, using Collapsed when the region is
			// minimized.
			int SplitSize = Owner.Depth.Normal;
			Color BeginColor = Color.White;
			Color EndColor = Color.White;
			Pen penStripe = new Pen(SystemColors.Control);
			ObdelixRegionState mstate = ObdelixRegionState.ssNormal;
			if (Owner.fObdelixControl != null)
				mstate = Owner.fObdelixControl.FormRegion.State;
			if (mstate == ObdelixRegionState.ssMinimize)
				SplitSize = Owner.Depth.Collapsed;
			//Draws the button:
			for (int i = 0; i < SplitSize; i++) {
				switch (fState) {
					case  ObdelixItemState.isUp:
						// The raised look runs from one step off AppWorkspace toward Control up to
						// Control.
						BeginColor = GDColor(SystemColors.Control, System.Drawing.SystemColors.AppWorkspace, 1, SplitSize);
						EndColor = SystemColors.Control;
						break;
					case ObdelixItemState.isFocused:
						BeginColor = msoColor.clMSOBtnSelectedStyleBegin;
						EndColor = msoColor.clMSOBtnFocusedStyleBegin;
						break;
					case ObdelixItemState.isPressed:
						EndColor = msoColor.clMSOBtnSelectedStyleBegin;
						BeginColor = msoColor.clMSOBtnFocusedStyleBegin;
						break;
				}
				int shift = 0;
				// In the normal state the first and last stripes are shortened by 1 px at each
				// end, rounding the corners.
				if ((i == 0 || i == (SplitSize - 1)) && mstate != ObdelixRegionState.ssMinimize)
					shift = 1;
				switch (Layout) {
					case OBDELIXWindowLayout.Top:
					case OBDELIXWindowLayout.Bottom:
						// Horizontal splitters draw full-width rows stacked downward; vertical
						// ones draw columns stepping right.
						penStripe.Color = GDColor(BeginColor, EndColor, i, SplitSize);
						grBitmap.DrawLine(penStripe, 
							this.BoundsRect.Left + shift, 
							this.BoundsRect.Top + i, 
							this.BoundsRect.Right - shift - 1, 
							this.BoundsRect.Top + i);
						break;
					case OBDELIXWindowLayout.Left:
					case OBDELIXWindowLayout.Right:
						penStripe.Color = GDColor(BeginColor, EndColor, i, SplitSize);
						grBitmap.DrawLine(penStripe, 
							this.BoundsRect.Left + i, 
							this.BoundsRect.Top + shift, 
							this.BoundsRect.Left + i, 
							this.BoundsRect.Bottom - shift - 1);
						break;
				}
			}
			//Draw three dots into the button:
			switch (Layout) {
				case OBDELIXWindowLayout.Top:
				case OBDELIXWindowLayout.Bottom:
					// The last argument is true only for the pressed state.
					Owner.DrawDots(grBitmap, BoundsRect, false, fState == ObdelixItemState.isPressed);
					break;
				case OBDELIXWindowLayout.Left:
				case OBDELIXWindowLayout.Right:
					Owner.DrawDots(grBitmap, BoundsRect, true, fState == ObdelixItemState.isPressed);
					break;
			}
			penStripe.Dispose();
			penStripe = null;
		}
		/// <summary>
		/// Checks whether the cursor is over the splitter button.
		/// </summary>
		/// <returns>True if the cursor is over the button.</returns>
		public bool IsCursor() {
			Rectangle Rect = BoundsRect;
			bool IsCursor = false;
			WindowsAPI.RECT wndRect;
			// Screen mouse position is made relative to the splitter's window rectangle, the same
			// origin BoundsRect uses.
			WindowsAPI.GetWindowRect(Owner.ObdelixHandle, out wndRect);
			Point mPos = new Point(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y);
			mPos.Offset(-wndRect.Left, - wndRect.Top);
			// A 2 px margin on every side makes the button easier to hit.
			Rect.Inflate(2, 2);
			if (Rect.Contains(mPos))
				IsCursor = true;
			return IsCursor;
		}
	}
	#endregion

	#region OBDELIXTaskPaneButton.cs
	/// <summary>
	/// Represents a taskpane button.
	/// </summary>
	internal class ObdelixTaskPaneButton: System.Windows.Forms.Control {
		/// <summary>
		/// Raised when the button is clicked.
		/// </summary>
		public event BtnMouseClick_EventHandler BtnMouseClick;
		/// <summary>
		/// Raised when the state of the button is queried.
		/// </summary>
		public event BtnChangeStateEvent_EventHandler BtnChangeStateEvent;
		/// <summary>
		/// Button bounds in TaskPane coordinates, set through BoundsRect or SetPos.
		/// </summary>
		private System.Drawing.Rectangle fRect;

		private ObdelixTaskPane fOwner = null;
		private ObdelixItemState fState = ObdelixItemState.isUp;
		private int fIndex = 0;
		/// <summary>
		/// Constructs the taskpane button.
		/// </summary>
		/// <param name="AOwner">The taskpane owner object.</param>
		public ObdelixTaskPaneButton(ObdelixTaskPane AOwner) { 
			fRect = new Rectangle(0, 0, 0, 0);
			fState = ObdelixItemState.isUp;
			fOwner = AOwner;
		}
		public void Dispose () {
			base.Dispose ();
		}

		/// <summary>
		/// Asks the subscribers whether the given pane button is enabled.
		/// </summary>
		/// <param name="pb">The button.</param>
		public bool Enable(ObdelixPaneButton pb) { 
			// With no subscribers the button counts as disabled; subscribers write res by
			// reference, so with several the last one's value wins.
			bool res = false;
			if (BtnChangeStateEvent != null) {
				BtnChangeStateEvent(this, pb, ref res);
			}
			return res;
		}

		/// <summary>
		/// Forwards the given sender, not this button, to the BtnMouseClick subscribers.
		/// </summary>
		internal void RaiseBtnMouseClick(object sender, ObdelixPaneButton pb) {
			if (BtnMouseClick != null) {
				BtnMouseClick(sender, pb);
			}
		}

		/// <summary>
		/// Gets or sets the bounding rectangle for the button in the coordinates of the TaskPane.
		/// </summary>
		internal System.Drawing.Rectangle BoundsRect {
			get {
				return fRect;
			}
			set {
				fRect = value;
			}
		}
		/// <summary>
		/// Sets the coordinate position and dimensions of the button.
		/// </summary>
		public void SetPos(int x, int y, int cx, int cy) {
			fRect.X = x;
			fRect.Y = y;
			fRect.Width = cx;
			fRect.Height = cy;
		}		
		/// <summary>
		/// Gets or sets the state of the button and marks the owner's buttons as changed.
		/// </summary>
		internal ObdelixItemState State {
			get {
				return fState;
			}
			set {
				// The owner is flagged only on a real change, and only when an owner was given.
				if (fState != value){ 
                    fState = value;
					if (fOwner != null)
						fOwner.FStateButtonsChanged = true;
				}
			}
		}

		/// <summary>
		/// Gets or sets the button index.
		/// </summary>
		internal int Index {
			get {
				return fIndex;
			}
			set {
				fIndex = value;
			}
		}
	}
	#endregion
}
