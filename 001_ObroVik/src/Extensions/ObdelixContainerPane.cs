/*
 * Keeps a header strip above a hosted form window and lets the user step through the forms in the
 * owning container's list. The constructor detaches the window to the desktop with a child style.
 * It also routes the base class's back, next and menu buttons to ListControlState and
 * ListControlMouseClick, and the close button to CloseButton_Click. SetItemsList rebuilds the
 * popup menu in owner.ListForm order, so menu positions equal list indices, and every navigation
 * path calls ObdelixExtract with such an index. Show reparents the strip under the form's parent
 * window, Hide detaches it, and RecalcScreenPosition places it HeaderHeight pixels above the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ObroVik.Extensions
{
	internal class ObdelixContainerPane : ObdelixTaskPane
	{
		/// <summary>
		/// Container whose ListForm and GetIndex drive button enabling, navigation and the menu
		/// contents.
		/// </summary>
		ObdelixContainer owner = null;
		internal object fItDraw = null;
		private OBDELIXForm fObdelixControl = null;
		internal ObdelixContextMenu ListControl = null;
		private bool fVisible = false;
		/// <summary>
		/// Filled on the first read of ObdelixHandle and reused afterwards.
		/// </summary>
		private IntPtr _obdelixHandle = IntPtr.Zero;

		internal WindowsAPI.WINDOWPOS ScreenPos;
		internal OBDELIXForm ObdelixControl
		{
			get {return fObdelixControl;}
		}
		internal bool Visible
		{
			get {return fVisible;}
			set
			{
				// fVisible is assigned before Show runs, so it reads true even when Show declines
				// to display the strip for a minimized form.
				if (fVisible != value)
				{
					fVisible = value;
					if (value) Show(); else Hide();
				}
			}
		}

		internal IntPtr ObdelixHandle
		{
			get
			{
				if (this._obdelixHandle == IntPtr.Zero)
				{
					// Reading Handle creates the window if needed; later reads return the cached
					// value.
					this._obdelixHandle = this.Handle;
				}
				return this._obdelixHandle;
			}
		}
		internal override void Initialize(int AppVersion, int ItemType, IntPtr AHostHandle)
		{
			base.Initialize(AppVersion, ItemType, AHostHandle);
			// Unlisted AppVersion values keep the constructor's toNone options and default preset;
			// each Preset assignment also sets HeaderHeight to 19 or 26.
			switch(AppVersion)
			{
				case 0x0009:
				case 0x000a:
					Options = ObdelixTaskPaneOption.toShowBorder;
					Preset = ObdelixTaskPanePreset.tpsDefault;
					break;
				case 0x000b:
					Options = ObdelixTaskPaneOption.toShowBorder;
					Preset = ObdelixTaskPanePreset.tpsXP;
					break;
				case 0x000c:
					Options = ObdelixTaskPaneOption.toShowBorder | ObdelixTaskPaneOption.toStretchButtonPane | ObdelixTaskPaneOption.toStretchTitle;
					Preset = ObdelixTaskPanePreset.tpsXP;
					break;
			}
		}
		public ObdelixContainerPane(ObdelixContainer owner) :
			base()
		{
			this.owner = owner;
			fVisible = false;
			fObdelixControl = owner.Owner;
			// The window stays parented to the desktop with only the WS_CHILD style until Show
			// moves it under the form's parent.
			WindowsAPI.SetParent(ObdelixHandle,  WindowsAPI.GetDesktopWindow());
			fOptions = ObdelixTaskPaneOption.toNone;
			WindowsAPI.SetWindowLong(ObdelixHandle, -16 /* GWL_STYLE */, 0x40000000 /* WS_CHILD */);
			TaskCaption = string.Empty;
			ForeColor = Color.Black; 
			ListControl = new ObdelixContextMenu();
			ListControl.MenuItems.Clear();

			// All four buttons ask ListControlState whether they are enabled, but only back, next
			// and menu clicks reach ListControlMouseClick.
			fBackButton.BtnChangeStateEvent += new BtnChangeStateEvent_EventHandler(ListControlState);
			fNextButton.BtnChangeStateEvent += new BtnChangeStateEvent_EventHandler(ListControlState);
			fMenuButton.BtnChangeStateEvent += new BtnChangeStateEvent_EventHandler(ListControlState);
			fCloseButton.BtnChangeStateEvent += new BtnChangeStateEvent_EventHandler(ListControlState);

			fBackButton.BtnMouseClick += new BtnMouseClick_EventHandler(ListControlMouseClick);
			fNextButton.BtnMouseClick += new BtnMouseClick_EventHandler(ListControlMouseClick);
			fMenuButton.BtnMouseClick += new BtnMouseClick_EventHandler(ListControlMouseClick);
			fCloseButton.BtnMouseClick += new BtnMouseClick_EventHandler(CloseButton_Click);
		}
		protected override ObdelixPaneButton PaneButtons
		{
			get 
			{	
				// With at most one form and AlwaysShowHeader set, the navigation buttons are
				// dropped; for example Count 1 with CloseButtonOnHeader true leaves only pbClose.
				ObdelixPaneButton pb = ObdelixPaneButton.pbBack | ObdelixPaneButton.pbNext | ObdelixPaneButton.pbMenu;
				if (fObdelixControl != null)
				{
					if (owner.ListForm.Count <= 1 && fObdelixControl.AlwaysShowHeader)
					{
						pb = ObdelixPaneButton.pbNone;
					}
					if (fObdelixControl.CloseButtonOnHeader) pb |= ObdelixPaneButton.pbClose;
				}
				return pb;
			}
		}
		private void CloseButton_Click(object sender, ObdelixPaneButton pb)
		{
			if (fObdelixControl != null)
			{
				AppWindowProperty awp = fObdelixControl.fAppWindowProperty;
				// Posts asynchronously to the receiver window, passing the hosted form's handle as
				// wParam.
				WindowsAPI.PostMessage(awp.ReceiverHandle, (int)SubclassMessages.msgObdelixCloseButtonClick, fObdelixControl.Handle, IntPtr.Zero);
			}
		}
		internal void ListControlState(object sender, ObdelixPaneButton pb, ref bool Enabled)
		{
			switch(pb)
			{
				case ObdelixPaneButton.pbBack:
					// Back needs an index above 0 and next an index below Count - 1; with 3 forms,
					// index 2 disables next. The menu needs at least two items.
					Enabled = owner.GetIndex(fObdelixControl.FormParam) > 0;
					break;
				case ObdelixPaneButton.pbNext:
					Enabled = owner.GetIndex(fObdelixControl.FormParam) < owner.ListForm.Count - 1;
					break;
				case ObdelixPaneButton.pbMenu:
					Enabled = ListControl.MenuItems.Count > 1;
					break;
				case ObdelixPaneButton.pbClose:
					Enabled = true;
					break;
			}
		}

		internal void ListControlMouseClick(object sender, ObdelixPaneButton pb)
		{
			int lIndex = -1;
			ObdelixTaskPaneButton pnb = (ObdelixTaskPaneButton)sender;
			if (sender == null ) return; 
			switch(pb)
			{
				case ObdelixPaneButton.pbBack:
					lIndex = owner.GetIndex(ObdelixControl.FormParam);
					if(lIndex > 0)
					{
						// Marks the target entry as the menu's default item so the popup shows
						// which form is current.
						ListControl.MenuItems[lIndex - 1].DefaultItem = true;
						ObdelixControl.ObdelixExtract(lIndex - 1);
					}
					break;
				case ObdelixPaneButton.pbNext:
					lIndex = owner.GetIndex(ObdelixControl.FormParam);
					if(lIndex < owner.ListForm.Count)
					{
						ListControl.MenuItems[lIndex + 1].DefaultItem = true;
						ObdelixControl.ObdelixExtract(lIndex + 1);
					}
					break;
				case ObdelixPaneButton.pbMenu:
					// The popup is aligned to the bottom-right corner of the menu button's bounds.
					ListControl.ShowAlign(this, new Point(pnb.BoundsRect.Right, pnb.BoundsRect.Bottom), LeftRightAlignment.Left);
					break;
			}
		}

		internal void RecalcScreenPosition()
		{
			WindowsAPI.WINDOWPOS wp = ObdelixControl.ScreenPos;
			ScreenPos.x  = wp.x;
			// Example: form at y 200 with HeaderHeight 26 gives a strip at y 174, 26 high and as
			// wide as the form.
			ScreenPos.y  = wp.y - HeaderHeight;
			ScreenPos.cx = wp.cx;
			ScreenPos.cy = HeaderHeight;
			// SWP_NOZORDER is added only when no z-order target is given, so the base value of 0
			// never reorders the window.
			if (PositionInZOrder != (IntPtr)0) ScreenPos.flags = 0x0010; // SWP_NOACTIVATE
			else ScreenPos.flags = 0x0014; // SWP_NOACTIVATE | SWP_NOZORDER
		}
		internal virtual IntPtr PositionInZOrder
		{
			get
			{
				return  ((IntPtr)0);
			}
		}

		private void ListControlChange(object sender, EventArgs e)
		{
			// Works because menu items are added in ListForm order; extraction is skipped when the
			// chosen form is already current.
			int ind = ListControl.MenuItems.IndexOf((MenuItem)sender);
			ListControl.MenuItems[ind].DefaultItem = true;
			if(owner.GetIndex(ObdelixControl.FormParam) != ind)
			{
				fObdelixControl.ObdelixExtract(ind);
			}
		}
		internal void SetItemsList()
		{
			int activeItem = -1;
			ListControl.MenuItems.Clear();
			for(int i = 0; i <= owner.ListForm.Count - 1; i++)
			{
				ObdelixFormParam afp = (ObdelixFormParam)owner.ListForm[i];
				// The active entry is the one whose FormHandle equals the hosted form's handle; if
				// none matches, no default item is set.
				if((IntPtr)ObdelixControl.ObdelixHandle == afp.FormHandle) activeItem = i;
				MenuItem m = new MenuItem();
				m.Text = afp.Caption;
				ListControl.MenuItems.Add(m);
				ListControl.MenuItems[i].Click += new EventHandler(ListControlChange);
			}
			if(activeItem >= 0) ListControl.MenuItems[activeItem].DefaultItem = true;
		}
		public void Show()
		{
			// Does nothing while the form region is minimized, unless EnableSize is set.
			if (fObdelixControl.FormRegion.State != ObdelixRegionState.ssMinimize || fObdelixControl.EnableSize)
			{
				WindowsAPI.SetParent(ObdelixHandle, fObdelixControl.appWindow.Parent);
				// PositionInZOrder is 0 in this class, so this reordering step only runs for
				// subclasses that override it.
				if (PositionInZOrder != (IntPtr)0) 
					WindowsAPI.SetWindowPosAndRestoreStyle(ObdelixHandle, PositionInZOrder, 0, 0, 0, 0, 0x0013 /* SWP_NOSIZE | SWP_NOMOVE | SWP_NOACTIVATE */);
				// Showing and refreshing button states happen only when the window is not already
				// visible.
				if (!WindowsAPI.IsWindowVisible(Handle))
				{
					base.Visible = true;
					fVisible = true;
					UpdateButtonState();
				}
			}
		}
		public void Hide()
		{
			base.Visible = false;
			fVisible = false;
			// Parent zero detaches the strip from the form's window.
			WindowsAPI.SetParent(ObdelixHandle, IntPtr.Zero);
		}

		private void InitializeComponent()
		{
			this.SuspendLayout();
			this.ResumeLayout(false);
		}

	}
}
