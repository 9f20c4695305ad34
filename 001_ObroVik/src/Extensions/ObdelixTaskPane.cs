/*
 * Draws its own header strip, with background, optional border, a bold caption and up to five
 * small image buttons, and tracks hover, press and click on those buttons. Message_WM_NCPAINT
 * renders everything into an off-screen bitmap and copies it to the client area in its finally
 * block. State and layout changes ask for a repaint by sending 0x0085, which WndProc routes back
 * to that method. Button rectangles are rebuilt on every paint, and the mouse handlers hit-test
 * the cursor against them, so a button can be pressed only after a paint has placed it. fUpdating
 * blocks repaints while several button states change, and subclasses pick buttons through
 * PaneButtons.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace ObroVik.Extensions
{
	internal class ObdelixTaskPane : ObdelixTheme
	{
		/// <summary>
		/// Separator button, placed only for pbDots in the XP preset; its width shifts every
		/// left-side button.
		/// </summary>
		protected ObdelixTaskPaneButton fDotsButton;
		protected ObdelixTaskPaneButton fBackButton;
		protected ObdelixTaskPaneButton fNextButton;
		protected ObdelixTaskPaneButton fCloseButton;
		protected ObdelixTaskPaneButton fMenuButton;
		private string fTaskCaption;
		private int fHeaderHeight;
		protected ObdelixTaskPaneOption fOptions;
		private ObdelixTaskPanePreset fPreset;
		/// <summary>
		/// Default button set; subclasses override it to change which buttons layout tries to
		/// place.
		/// </summary>
		protected virtual ObdelixPaneButton PaneButtons
		{
			get {return ObdelixPaneButton.pbBack | ObdelixPaneButton.pbNext | ObdelixPaneButton.pbMenu;}
		}
		internal virtual int TaskButtonHeight
		{
			// Scales 17 pixels by DPIratio; at a ratio of 1.5, 25.5 rounds to 26.
			get {return (int)Math.Round(17d*DPIratio);}
		}
		internal virtual int TaskButtonWidth
		{
			get {return (int)Math.Round(17d*DPIratio);}
		}
		internal virtual int TaskButtonOffset
		{
			get {return 4;}
		}
		public string TaskCaption
		{
			get {return fTaskCaption;}
			set
			{
				if (value != fTaskCaption)
				{                                 
					fTaskCaption = value;
					// A synchronous WM_NCPAINT, so the new caption is drawn before the setter
					// returns.
					WindowsAPI.SendMessage(Handle, 0x0085, IntPtr.Zero, IntPtr.Zero);
				}
			}
		}
		internal virtual Size PaneOffset
		{
			get {return new Size(0, 0);}
		}
		public virtual int  HeaderHeight
		{
			// Stores an unscaled height and scales it on read; with DPIratio 1.25, a stored 19
			// reads as 24.
			get { return (int)Math.Round(fHeaderHeight * DPIratio); }
			set
			{
				// Values below 15 are raised to 15, and PaneOffset.Height is added to the stored
				// value.
				if (value < 15) value = 15;
				if (fHeaderHeight != value)
				{
					fHeaderHeight = value + PaneOffset.Height;
					// The repaint is queued rather than sent, unlike the TaskCaption setter.
					WindowsAPI.PostMessage(Handle, 0x0085, IntPtr.Zero, IntPtr.Zero);
				}
			}
		}
		
		public ObdelixTaskPaneOption Options
		{
			get {return fOptions;}
			set {fOptions = value;}
		}
		public ObdelixTaskPanePreset Preset
		{
			get { return fPreset; }
			set
			{
				// Only a change of preset resets the height, so a HeaderHeight set after the
				// preset is kept.
				if (fPreset != value)
				{
					fPreset = value;
					switch(fPreset)
					{
						case ObdelixTaskPanePreset.tpsDefault:
							HeaderHeight = 19;
							break;
						case ObdelixTaskPanePreset.tpsXP:
							HeaderHeight = 26;
							break;
					}
				}
			}
		}
		public int GetRectHeight(Rectangle R)
		{
			return R.Bottom - R.Top;
		}
		public int GetRectWidth(Rectangle R)
		{
			return R.Right - R.Left;
		}
		bool fUpdating = false;
		internal bool FStateButtonsChanged = false;
		public ObdelixTaskPane() : base()
		{
			fPreset = ObdelixTaskPanePreset.tpsDefault;
			fOptions = ObdelixTaskPaneOption.toNone;
			HeaderHeight = 19;
			fDotsButton = new ObdelixTaskPaneButton(this);
			fBackButton = new ObdelixTaskPaneButton(this);
			fNextButton = new ObdelixTaskPaneButton(this);
			fCloseButton = new ObdelixTaskPaneButton(this);
			fMenuButton = new ObdelixTaskPaneButton(this);
			Text = "ObdelixTaskPane";
			fTaskCaption = "";
		}
		public void Dispose()
		{
			base.Dispose();
		}
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (fDotsButton != null) fDotsButton.Dispose();
				if (fBackButton != null) fBackButton.Dispose();
				if (fNextButton != null) fNextButton.Dispose();
				if (fCloseButton != null) fCloseButton.Dispose();
				if (fMenuButton != null) fMenuButton.Dispose();
			}
			base.Dispose(disposing);
		}
		internal virtual void DrawPaneFrame(Graphics dc, Rectangle rect, int width, DrawMode mode)
		{
			switch(mode)
			{
				case DrawMode.drwSimple:
					// The simple frame is a raised edge on the left, top and right with no bottom
					// line.
					DrawFrame3D(dc, rect, width, Border3DStyle.RaisedInner, Border3DSide.Left | Border3DSide.Top | Border3DSide.Right);
					break;
				case DrawMode.drwThemed:
					Rectangle rEx = new Rectangle(rect.Location, rect.Size);
					// The themed frame is drawn one pixel taller, so its bottom line lands one
					// pixel lower.
					rEx.Height +=1;
					DrawFrame(dc, rEx, width, fWndColor.Border);
					break;
			}
			
		}

		internal void DrawPane(Graphics dc, Rectangle rect, DrawMode mode, int BorderSize)
		{
			try
			{
				if (OBDELIXThemeBitmap != null  && mode == DrawMode.drwThemed )
				{
					try
					{
						// ThemeIndex selects a 1-pixel-wide, 26-high column of the theme bitmap,
						// which is tiled across the strip; negative indices use column 0.
						int th = (int) ThemeIndex;
						if (th <= 0) th = 0;
						ImageAttributes ia = new System.Drawing.Imaging.ImageAttributes();
						TextureBrush tbr = new TextureBrush(OBDELIXThemeBitmap, new Rectangle(th, 0, 1, 26));
						// The column is stretched vertically at non-96 DPI and shifted so it
						// starts at rect.Top.
						if (PixelsPerInch != 96) tbr.ScaleTransform(1, (float)DPIratio);
						tbr.TranslateTransform(0, rect.Top);
						dc.FillRectangle(tbr, rect);
						tbr.Dispose();
					}
					catch
					{
						// Any failure in the textured fill falls back to the plain background.
						DrawBackGround(dc, rect, mode);
					}
				}
				else
				{
					DrawBackGround(dc, rect, mode);
				}
				DrawPaneFrame(dc, rect, BorderSize, mode);
			}
			catch( Exception ex )
			{
				Log.AddException(ex.Message, "ObdelixTaskPane.DrawPane");
				throw ex;
			}
		}
		
		internal virtual void DrawPaneButtonFrame(Graphics dc, Rectangle rect, ObdelixItemState state)
		{
			DrawFrame(dc, rect, 1, fBtnColor.Border); 
		}
		internal virtual int ScaledButtonHeight
		{
			get {return 17;}
		}
		
		internal void DrawPaneButton(Graphics dc, Rectangle rect, ObdelixTaskPanePreset presset, ButtonImageIndex btnImage, ObdelixItemState state)
		{			
			if (rect.IsEmpty) return;
			if (OBDELIXThemeBitmapT != null)
			{
				// Background column is ThemeIndex * 2, or the next column when pressed; the source
				// row is 50 for XP and 80 for the default preset.
				int px = (int) ThemeIndex * 2;
				int py = 50;
				if(presset == ObdelixTaskPanePreset.tpsDefault)
				{
					py = 80;
				}
				// Each glyph has three 17-pixel cells at y 30 for normal, pressed and disabled;
				// image index 2 uses x 102, 119 and 136.
				int iX = 17 * (int)btnImage * 3;
				bool DrawFrame = false;
				bool DrawBkground = false;
				Color BKClr = SystemColors.Control;
				switch (state)
				{
					case ObdelixItemState.isDisabled:
						iX = 17 * ((int)btnImage * 3 + 2);
						break;
					case ObdelixItemState.isFocused:
						DrawFrame = true;
						DrawBkground = true;
						BKClr = fBtnColor.FocusedBegin;
						break;
					case ObdelixItemState.isPressed:
						DrawFrame = true;
						DrawBkground = true;
						BKClr = fBtnColor.SelectedBegin;
						iX = 17 * ((int)btnImage * 3 + 1);
						px = (int) ThemeIndex * 2 +1;
						break;
				}

				try
				{
					if (DrawBkground)
					{
						// An unknown theme uses a solid colour instead of a bitmap slice.
						if (ThemeIndex == ThemeColorIndex.Unknown)
						{
							SolidBrush sbrush = new SolidBrush(BKClr);
							dc.FillRectangle(sbrush, rect);
							sbrush.Dispose();
						}
						else
						{
							TextureBrush tbrush = new TextureBrush(OBDELIXThemeBitmapT, new Rectangle(px, py, 1, ScaledButtonHeight));
							if (PixelsPerInch != 96) tbrush.ScaleTransform(1, (float)DPIratio);
							tbrush.TranslateTransform(0, rect.Top);
							dc.FillRectangle(tbrush, rect);
							tbrush.Dispose();
						}
					}
					Rectangle rs = new Rectangle(iX, 30, 17, 17);
					// The glyph is right-aligned with centring offsets; a stretched XP menu button
					// therefore shows its glyph at its right end.
					int off_width  = (TaskButtonWidth - 17)/2;
					int off_height = (TaskButtonHeight- 17)/2;
					Rectangle rd = new Rectangle(rect.Right - 17 - off_width, rect.Top + off_height, 17, 17);
					dc.DrawImage(OBDELIXThemeBitmapT, rd, rs, GraphicsUnit.Pixel);
					
					if (DrawFrame)
					{
						DrawPaneButtonFrame(dc, rect, state);
					}
				}
				catch( Exception ex )
				{
					Log.AddException(ex.Message, "ObdelixTaskPane.DrawPaneButton");
					throw ex;
				}
			}
		}
		void Message_WM_MOUSELEAVE()
		{
			// Clears hover and press on every button, then repaints synchronously.
			fBackButton.State  = ObdelixItemState.isUp;
			fNextButton.State  = ObdelixItemState.isUp;
			fMenuButton.State  = ObdelixItemState.isUp;
			fCloseButton.State = ObdelixItemState.isUp;
			WindowsAPI.SendMessage(Handle, 0x0085, IntPtr.Zero, IntPtr.Zero);
		}
		void Message_WM_NCPAINT()
		{
			Bitmap   fBitmap = null;
			Graphics grBitmap   = null;
			try
			{
				string localTaskCaption = TaskCaption;
				Rectangle rMessage;
				int upSpacing   = 0;
				int btnSpacing  = 0;
				int btnVisible  = 0;
				if (this.DesignMode) return;
				if (fUpdating) return;
				WindowsAPI.RECT wr;
				WindowsAPI.GetWindowRect(Handle, out wr);
				// Rebases the window rectangle to 0,0, matching the cursor offsets used by the
				// mouse handlers.
				WindowsAPI.OffsetRect(ref wr, -wr.Left, -wr.Top);
				Rectangle rPane = new Rectangle(wr.Left, wr.Top + PaneOffset.Height, wr.Right - wr.Left, HeaderHeight - PaneOffset.Height);
				if (rPane.Width <= 0 || rPane.Height <= 0) return;
				thisGraphics = CreateGraphics();
				if (ClientRectangle.IsEmpty) return;
				fBitmap = new Bitmap(GetRectWidth(ClientRectangle), GetRectHeight(ClientRectangle));
				if (fBitmap == null)
				{
					Log.AddWarning("Message_WM_NCPAINT: fBitmap == null");
					return;
				}
				grBitmap = Graphics.FromImage(fBitmap);
				if (grBitmap == null)
				{
					Log.AddWarning("Message_WM_NCPAINT: grBitmap == null");
					return;
				}
				// Disabled states are cleared here and decided again below through each button's
				// Enable method.
				if (fBackButton.State == ObdelixItemState.isDisabled) fBackButton.State = ObdelixItemState.isUp;
				if (fNextButton.State == ObdelixItemState.isDisabled) fNextButton.State = ObdelixItemState.isUp;
				if (fCloseButton.State == ObdelixItemState.isDisabled) fCloseButton.State = ObdelixItemState.isUp;
				if (fMenuButton.State == ObdelixItemState.isDisabled) fMenuButton.State = ObdelixItemState.isUp;
				if ((fOptions & ObdelixTaskPaneOption.toShowBorder) == ObdelixTaskPaneOption.toShowBorder)
				{
					upSpacing = 1;
				}
				// Centres the buttons vertically; a 26-high pane with 17-high buttons gives btnTop
				// 4 after integer division.
				int btnTop = rPane.Top + (rPane.Height - TaskButtonHeight)/2;
				switch (fPreset)
				{
					case ObdelixTaskPanePreset.tpsXP:
						DrawBackGround(grBitmap, ClientRectangle, DrawMode.drwThemed);
						DrawPane(grBitmap, rPane, DrawMode.drwThemed, upSpacing);
						if (fAppVersion != 107) btnTop += upSpacing;
						break;
					case ObdelixTaskPanePreset.tpsDefault:
						DrawBackGround(grBitmap, ClientRectangle, DrawMode.drwSimple);
						DrawPane(grBitmap, rPane, DrawMode.drwSimple, upSpacing);
						break;
				}
				
				// Zeroing every rectangle means buttons not placed in this paint are empty and
				// fail all hit tests.
				fDotsButton.SetPos(0, 0, 0, 0);
				fBackButton.SetPos(0, 0, 0, 0);
				fNextButton.SetPos(0, 0, 0, 0);
				fMenuButton.SetPos(0, 0, 0, 0);
				fCloseButton.SetPos(0, 0, 0, 0);

				// Once drawButtons turns false, every later button and the caption are skipped.
				bool drawButtons = (rPane.Width > TaskButtonWidth);
				if (drawButtons && (PaneButtons & ObdelixPaneButton.pbDots) == ObdelixPaneButton.pbDots && (Preset & ObdelixTaskPanePreset.tpsXP) == ObdelixTaskPanePreset.tpsXP)
				{
					fDotsButton.SetPos(TaskButtonOffset, rPane.Top + upSpacing, 3, rPane.Height - upSpacing * 2);
					DrawDots(grBitmap, new System.Drawing.Rectangle(TaskButtonOffset, rPane.Top + upSpacing, 3, rPane.Height - upSpacing * 2), true, false);
					btnSpacing++;
				}
				if (drawButtons && (PaneButtons & ObdelixPaneButton.pbClose) == ObdelixPaneButton.pbClose)
				{
					// Close is placed first, at the right edge, and its left side becomes the
					// limit for back and next.
					fCloseButton.SetPos(rPane.Right - TaskButtonOffset - TaskButtonWidth, btnTop, TaskButtonWidth, TaskButtonHeight);
					if (TaskButtonOffset + fCloseButton.BoundsRect.Width + fDotsButton.BoundsRect.Width + TaskButtonOffset > rPane.Width)
					{
						fCloseButton.SetPos(0, 0, 0, 0);
						drawButtons = false;
					}
					else
					{
						if(!fCloseButton.Enable(ObdelixPaneButton.pbClose))
						{
							fCloseButton.State = ObdelixItemState.isDisabled;
						}

						DrawPaneButton(grBitmap, fCloseButton.BoundsRect, fPreset, ButtonImageIndex.btnClose, fCloseButton.State);
						btnVisible++;
					}
				}
				int rClerRight = rPane.Right - TaskButtonOffset;
				if (!fCloseButton.BoundsRect.IsEmpty) rClerRight = fCloseButton.BoundsRect.Left;
				if (drawButtons && (PaneButtons & ObdelixPaneButton.pbBack) == ObdelixPaneButton.pbBack)
				{
					// Example with no dots and offset 4: back sits at x 4, and next at 4 + 1 + 17
					// = 22 after btnSpacing becomes 1.
					fBackButton.SetPos(TaskButtonOffset + fDotsButton.BoundsRect.Width + btnSpacing, btnTop, TaskButtonWidth, TaskButtonHeight);
					if(fBackButton.BoundsRect.Right >= rClerRight)
					{
						fBackButton.SetPos(0, 0, 0, 0);
						drawButtons = false;
					}
					else
					{
						if(!fBackButton.Enable(ObdelixPaneButton.pbBack))
						{
							fBackButton.State = ObdelixItemState.isDisabled;
						}
						DrawPaneButton(grBitmap, fBackButton.BoundsRect, fPreset, ButtonImageIndex.btnBack, fBackButton.State);
						btnSpacing++;
					}
				}
				if (drawButtons && (PaneButtons & ObdelixPaneButton.pbNext) == ObdelixPaneButton.pbNext)
				{
					fNextButton.SetPos(TaskButtonOffset + fDotsButton.BoundsRect.Width + btnSpacing + fBackButton.BoundsRect.Width, btnTop, TaskButtonWidth, TaskButtonHeight);
					if(fNextButton.BoundsRect.Right >= rClerRight)
					{
						fNextButton.SetPos(0, 0, 0, 0);
						drawButtons = false;
					}
					else
					{
						if (!fNextButton.Enable(ObdelixPaneButton.pbNext))
						{
							fNextButton.State = ObdelixItemState.isDisabled;
						}
						DrawPaneButton(grBitmap, fNextButton.BoundsRect, fPreset, ButtonImageIndex.btnNext, fNextButton.State);
						btnSpacing++;
					}
				}
				if (drawButtons && (PaneButtons & ObdelixPaneButton.pbMenu) == ObdelixPaneButton.pbMenu)
				{
					int l2, l3;
					// l3 is the menu's right limit: the pane edge minus the offset, or the space
					// left of the close button.
					if (fCloseButton.BoundsRect.IsEmpty)
					{
						l3 = rPane.Right - TaskButtonOffset;
					}
					else
						l3 = rPane.Right - (TaskButtonOffset + 1 + fCloseButton.BoundsRect.Width);
					
					switch (fPreset)
					{
						// XP stretches the menu from after next up to l3; default gives it one
						// button width at the right, pushed past back and next if they overlap.
						case ObdelixTaskPanePreset.tpsXP:
							l2 = TaskButtonOffset + fDotsButton.BoundsRect.Width + fBackButton.BoundsRect.Width + fNextButton.BoundsRect.Width + btnSpacing;
							if (l3 > l2)
							{
								fMenuButton.SetPos(l2, btnTop, l3 - l2, TaskButtonHeight);
							}
							break;
						case ObdelixTaskPanePreset.tpsDefault:
							// Example with no close and rPane.Right 200: l3 = 196 and l2 = 179,
							// unless the left buttons end later.
							l2 = l3 - TaskButtonWidth;
							int ltmp = TaskButtonOffset + fDotsButton.BoundsRect.Width + fBackButton.BoundsRect.Width + fNextButton.BoundsRect.Width + 3;
							if(ltmp > l2) l2 = ltmp;
							if (l3 > l2)
							{
								fMenuButton.SetPos(l2, btnTop, TaskButtonWidth, TaskButtonHeight);
							}
							break;
					}
					// A menu left with no room, or narrower than one button, is dropped.
					if (fMenuButton.BoundsRect.Width < TaskButtonWidth)
					{
						fMenuButton.SetPos(0, 0, 0, 0);
						drawButtons = false;
					}
					else
					{
						DrawPaneButton(grBitmap, fMenuButton.BoundsRect, fPreset, ButtonImageIndex.btnMenu, fMenuButton.State);
						btnVisible++;
					}
				}
				if (drawButtons && localTaskCaption != "")
				{
					Font fontMessage;
					SolidBrush sbMessage;
					// The caption spans from after the left buttons to the right side, minus
					// close, the visible count and one menu width.
					int l2 = TaskButtonOffset + fDotsButton.BoundsRect.Width + fBackButton.BoundsRect.Width + fNextButton.BoundsRect.Width + btnSpacing;
					l2 -= 2;
					int l3 = rPane.Right - TaskButtonOffset - fCloseButton.BoundsRect.Width - btnVisible;
					if ((PaneButtons & ObdelixPaneButton.pbMenu) == ObdelixPaneButton.pbMenu) l3 -= TaskButtonWidth;
					if (l3 > l2)
					{
						// A bold copy of the control's font in black, centred vertically in the
						// pane.
						fontMessage = new Font(Font, Font.Style | FontStyle.Bold);
						rMessage = new Rectangle(l2, rPane.Top + (rPane.Height - fontMessage.Height) / 2, l3-l2, fontMessage.Height);
						sbMessage = new SolidBrush(Color.Black);
						using (StringFormat sfMessage = new StringFormat(StringFormatFlags.LineLimit))
						{
							grBitmap.DrawString(localTaskCaption, fontMessage, sbMessage, rMessage, sfMessage);
						}
						sbMessage.Dispose();
						fontMessage.Dispose();
					}
				}

			}
			catch( Exception ex )
			{
				Log.AddException(ex.Message, "ObdelixTaskPane.Message_WM_NCPAINT");
				throw ex;
			}
			finally
			{
				// Whatever was drawn before an exception is still copied to the client area before
				// everything is disposed.
				if (thisGraphics != null)
				{
					if (fBitmap != null)
					{
						thisGraphics.DrawImage(fBitmap, ClientRectangle);
					}
					thisGraphics.Dispose();
					thisGraphics = null;
				}
				if (fBitmap != null)
				{
					fBitmap.Dispose();
					fBitmap = null;
				}
				if (grBitmap != null)
				{
					grBitmap.Dispose();
					grBitmap = null;
				}	
			}
		}
		
		internal void UpdateButtonState()
		{
			Message_WM_SETCURSOR();
		}

		void Message_WM_SETCURSOR()
		{
			WindowsAPI.RECT wr;
			WindowsAPI.GetWindowRect(Handle, out wr);
			// Cursor converted to window-relative coordinates, as the paint routine uses.
			Point pnt = new Point(MousePosition.X, MousePosition.Y); 
			pnt.Offset(-wr.Left, -wr.Top);
			// Repaints are blocked while the four states change; only a set FStateButtonsChanged
			// triggers one afterwards.
			fUpdating = true;
			FStateButtonsChanged = false;
			if (fBackButton.BoundsRect.Contains(pnt))
			{
				// Hover only lifts an up button to focused; pressed and disabled states are kept
				// while the cursor stays over the button.
				if (fBackButton.State == ObdelixItemState.isUp) fBackButton.State = ObdelixItemState.isFocused;
			}
			else fBackButton.State = ObdelixItemState.isUp;
			if (fNextButton.BoundsRect.Contains(pnt))
			{
				if (fNextButton.State == ObdelixItemState.isUp) fNextButton.State = ObdelixItemState.isFocused;
			}
			else fNextButton.State= ObdelixItemState.isUp;
			if (fCloseButton.BoundsRect.Contains(pnt))
			{
				if (fCloseButton.State == ObdelixItemState.isUp) fCloseButton.State = ObdelixItemState.isFocused;
			}
			else fCloseButton.State= ObdelixItemState.isUp;
			if (fMenuButton.BoundsRect.Contains(pnt))
			{
				if (fMenuButton.State == ObdelixItemState.isUp) fMenuButton.State = ObdelixItemState.isFocused;
			}
			else fMenuButton.State = ObdelixItemState.isUp;
			fUpdating = false;
			if (FStateButtonsChanged) WindowsAPI.SendMessage(Handle, 0x0085, IntPtr.Zero, IntPtr.Zero);
		}
		
		void Message_WM_LBUTTONDOWN()
		{
			WindowsAPI.RECT wr;
			WindowsAPI.GetWindowRect(Handle, out wr);
			Point pnt = new Point(MousePosition.X, MousePosition.Y); 
			pnt.Offset(-wr.Left, -wr.Top);
			fUpdating = true;
			fBackButton.State  = ObdelixItemState.isUp;
			fNextButton.State  = ObdelixItemState.isUp;
			fCloseButton.State = ObdelixItemState.isUp;
			fMenuButton.State  = ObdelixItemState.isUp;
			// The else-if chain presses at most one button, checked in the order back, next,
			// close, menu.
			if (fBackButton.BoundsRect.Contains(pnt))
			{
				fBackButton.State = ObdelixItemState.isPressed;
			}
			else if (fNextButton.BoundsRect.Contains(pnt))
			{
				fNextButton.State = ObdelixItemState.isPressed;
			}
			else if (fCloseButton.BoundsRect.Contains(pnt))
			{
				fCloseButton.State = ObdelixItemState.isPressed;
			}
			else if (fMenuButton.BoundsRect.Contains(pnt))
			{
				fMenuButton.State = ObdelixItemState.isPressed;
			}
			fUpdating = false;
			WindowsAPI.SendMessage(Handle, 0x0085, IntPtr.Zero, IntPtr.Zero);
		}

		void Message_WM_LBUTTONUP()
		{
			ObdelixTaskPaneButton pnB = null;
			ObdelixPaneButton ftInt = ObdelixPaneButton.pbMenu;
			WindowsAPI.RECT wr;
			WindowsAPI.GetWindowRect(Handle, out wr);
			Point pnt = new Point(MousePosition.X, MousePosition.Y); 
			pnt.Offset(-wr.Left, -wr.Top);
			fUpdating = true;
			// Checks back, next, close and menu in turn, resetting each to up; it stops at the
			// first one under the cursor and raises a click only if Enable allows it.
			for(int iPB = 0; iPB < 4; iPB++)
			{
				switch(iPB)
				{
					case 0: 
						pnB  = fBackButton;
						ftInt = ObdelixPaneButton.pbBack;
						break;
					case 1: 
						pnB = fNextButton;
						ftInt = ObdelixPaneButton.pbNext;
						break;
					case 2: 
						pnB= fCloseButton;
						ftInt = ObdelixPaneButton.pbClose;
						break;
					case 3: 
						pnB = fMenuButton;
						ftInt = ObdelixPaneButton.pbMenu;
						break;
				}

				if (!(pnB == null))
				{
					pnB.State = ObdelixItemState.isUp;
					if(pnB.BoundsRect.Contains(pnt))
					{
						if (pnB.Enable(ftInt))
						{
							pnB.RaiseBtnMouseClick(pnB, ftInt);
						}
						break;
					}
				}
				
			}
			
			fUpdating = false;
			WindowsAPI.SendMessage(Handle, 0x0085, IntPtr.Zero, IntPtr.Zero);
		}
		
		
		protected override void OnPaint(PaintEventArgs e)
		{
			// Uses the same bitmap routine as WM_NCPAINT.
			Message_WM_NCPAINT();
		}
		
		/// <summary>
		/// Left empty, so all drawing comes from the bitmap copy.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs pevent)
		{
			
		}

		protected override void WndProc(ref Message m)
		{
			try
			{
				// WM_NCPAINT and WM_ERASEBKGND are fully handled and return 1 without the base
				// handler. WM_SIZE lets the base run first, then repaints. Other handled messages
				// still fall through to the base.
				switch (m.Msg)
				{
					case 0x0020: // WM_SETCURSOR 
						Message_WM_SETCURSOR();
						break;
					case 0x0202: // WM_LBUTTONUP
						Message_WM_LBUTTONUP();
						break;
					case 0x0201: // WM_LBUTTONDOWN
						Message_WM_LBUTTONDOWN();
						break;
					case 0x0085: // WM_NCPAINT
						Message_WM_NCPAINT();
						m.Result = (IntPtr) 1;
						return;
					case 0x0014: // WM_ERASEBKGND
						m.Result = (IntPtr)1;
						return;
					case 0x0005: // WM_SIZE
						base.WndProc(ref m);
						Message_WM_NCPAINT();
						return;
					case 0x02A3: // WM_MOUSELEAVE
						Message_WM_MOUSELEAVE();       
						break;
				}
				base.WndProc(ref m);
			}
			catch( Exception ex )
			{
				// Logs the message id and parameters in hex, then rethrows.
				Log.AddException(ex.Message, string.Format("OBDELIXTaskPane.WndProc({0:x}; {1:x}; {2:x})",
					m.Msg, (int) m.WParam, (int) m.LParam));
				m.Result = IntPtr.Zero;
				throw ex;
			}
		}
	}
}
