using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Win32;
using ObroVik.Forms;

namespace ObroVik.Extensions
{
	/// <summary>
	/// The state of the region a form is docked in, handed on with the region from form to form.
	/// </summary>
	internal class ObdelixFormRegion
	{
		internal ObdelixFormRegion(OBDELIXForm owner)
		{
			Owner = owner;
		}

		internal OBDELIXForm Owner { get; private set; }

		internal ObdelixRegionState State { get; set; }

		/// <summary>The width (Left, Right) or height (Top, Bottom) the region had with its last form.</summary>
		internal int Size { get; set; }
	}

	/// <summary>
	/// A form docked beside (or over) a window of an Office host. Showing it subclasses the host
	/// window (AppWindow) so the host shrinks by the form's region, with a splitter and, when the
	/// region holds several forms of different add-ins, a header to switch between them. The
	/// forms of one region and edge find each other through private messages sent to the host
	/// window; the region's owner is the form whose AppWindow hooks the host and that is shown.
	/// </summary>
	public class OBDELIXForm : Form
	{
		private const int ResultTrue = 77;

		#region Fields
		internal ObdelixFormRegion fFormRegion = null;
		internal ObdelixTheme fTheme = null;
		internal AppWindow fAppWindow = null;
		internal ObdelixContainer fContainerForm = null;
		internal ObdelixSplitter fSplitter = null;
		internal AppWindowProperty fAppWindowProperty = new AppWindowProperty();
		internal WindowsAPI.WINDOWPOS ScreenPos = new WindowsAPI.WINDOWPOS();
		internal IntPtr fHostHandle = IntPtr.Zero;
		internal IntPtr fEmulateWindow = IntPtr.Zero;
		internal int fHostVersion = 0;
		internal int fItemType = 0;
		internal bool fIsClientLayout = false;
		internal bool fInjected = false;
		internal OBDELIXWindowLayout fObdelixLayout = OBDELIXWindowLayout.Left;

		private IntPtr fObdelixHandle = IntPtr.Zero;
		private ObdelixFormParam fFormParam = new ObdelixFormParam();
		private ObdelixWMIEmulateWindow fEmulateWindowObject = null;
		/// <summary>True while this form's AppWindow is in the host window's procedure chain.</summary>
		private bool fHooked = false;
		private bool fLockVisible = false;
		private bool fVisibleRequest = false;
		private bool fActive = false;
		private bool fUserSizeLoaded = false;
		private int fUserWidth = 0;
		private int fUserHeight = 0;
		#endregion

		public OBDELIXForm()
		{
		}

		#region Properties
		internal ObdelixFormRegion FormRegion
		{
			get { return fFormRegion; }
		}

		internal AppWindow appWindow
		{
			get { return fAppWindow; }
		}

		internal ObdelixContainer ContainerForm
		{
			get { return fContainerForm; }
		}

		internal ObdelixSplitter Splitter
		{
			get { return fSplitter; }
		}

		internal ObdelixFormParam FormParam
		{
			get { return fFormParam; }
		}

		/// <summary>The form's window handle, read once (reading it creates the window).</summary>
		internal IntPtr ObdelixHandle
		{
			get
			{
				if (fObdelixHandle == IntPtr.Zero)
					fObdelixHandle = Handle;
				return fObdelixHandle;
			}
		}

		internal int ItemType
		{
			get { return fItemType; }
		}

		internal OBDELIXWindowLayout ObdelixLayout
		{
			get { return fObdelixLayout; }
		}

		internal bool IsClientLayout
		{
			get { return fIsClientLayout; }
		}

		/// <summary>True while the form is docked and shown in its host.</summary>
		internal bool Injected
		{
			get { return fInjected; }
		}

		/// <summary>
		/// While set, Visible only records what is asked for and the window stays as it is; the
		/// show sequence reads the request back when it clears the flag.
		/// </summary>
		internal bool LockVisible
		{
			get { return fLockVisible; }
			set
			{
				if (value && !fLockVisible)
					fVisibleRequest = base.Visible;
				fLockVisible = value;
			}
		}

		public new bool Visible
		{
			get { return fLockVisible ? fVisibleRequest : base.Visible; }
			set
			{
				if (fLockVisible)
					fVisibleRequest = value;
				else
					base.Visible = value;
			}
		}

		/// <summary>True while the form (or a control on it) has the focus.</summary>
		internal bool Active
		{
			get { return fActive; }
		}

		/// <summary>Without a splitter the form is sized by code, and the user cannot resize or collapse it.</summary>
		internal bool EnableSize
		{
			get { return fAppWindowProperty.Splitter == 0; }
		}

		internal bool AlwaysShowHeader
		{
			get { return fAppWindowProperty.AlwaysShowHeader; }
		}

		internal bool CloseButtonOnHeader
		{
			get { return fAppWindowProperty.CloseButton; }
		}

		/// <summary>The header appears from this many forms in the region on.</summary>
		internal int MinFormOnContainerWhenShowHeader
		{
			get { return AlwaysShowHeader ? 1 : 2; }
		}

		internal int UserWidth
		{
			get { return fUserWidth; }
			set { fUserWidth = value; }
		}

		internal int UserHeight
		{
			get { return fUserHeight; }
			set { fUserHeight = value; }
		}

		/// <summary>Docked forms get a one-pixel frame; a form covering the host has none.</summary>
		internal int BorderSize
		{
			get { return fObdelixLayout == OBDELIXWindowLayout.Client ? 0 : 1; }
		}

		/// <summary>The window the form is placed after in the Z order (0: the top).</summary>
		internal virtual IntPtr PositionInZOrder
		{
			get { return IntPtr.Zero; }
		}
		#endregion

		#region Overridables
		/// <summary>
		/// Creates the region, theme, host hook, container and splitter of the form. Derived forms
		/// create the variants for their host.
		/// </summary>
		internal virtual void CreateObdelixObjectInstances()
		{
			fFormRegion = new ObdelixFormRegion(this);
			fTheme = new ObdelixTheme();
			fAppWindow = new AppWindow(this);
			fContainerForm = new ObdelixContainer(this);
			fSplitter = new ObdelixSplitter(this);
		}

		/// <summary>
		/// Adjusts ScreenPos (and the host's appWindow.ScreenPos) after the layout is computed;
		/// the base form is placed exactly.
		/// </summary>
		internal virtual void OffsetFormPosition(OBDELIXWindowLayout layout)
		{
		}

		internal virtual void DrawBorder()
		{
			if (BorderSize > 0)
				fTheme.DrawFrameAPI(ObdelixHandle, BorderSize, DrawMode.drwSimple);
		}

		/// <summary>The registry key the form keeps its size and state under; the caller closes it.</summary>
		internal virtual RegistryKey ObdelixRegistryKey()
		{
			return Registry.CurrentUser.CreateSubKey(@"Software\ObroVik\Forms");
		}

		/// <summary>The name the size and state are kept under for the current layout.</summary>
		internal virtual string ObdelixLayoutKey()
		{
			return fObdelixLayout.ToString();
		}

		/// <summary>The form got the focus; derived forms raise their event.</summary>
		internal virtual void OnOBDELIXEnter()
		{
		}

		/// <summary>The form lost the focus; derived forms raise their event.</summary>
		internal virtual void OnOBDELIXLeave()
		{
		}

		/// <summary>A message posted with OBDELIXPostMessage arrived; derived forms raise their event.</summary>
		internal virtual void OnOBDELIXPostMessageReceived(IntPtr wParam, IntPtr lParam)
		{
		}
		#endregion

		#region Initialization
		/// <summary>
		/// Prepares a new form for docking: the window is created (the docking messages address
		/// the form by its handle) and nothing is docked yet.
		/// </summary>
		internal void Initialize()
		{
			fInjected = false;
			LockVisible = false;
			fObdelixHandle = Handle;
		}

		internal void InitFormParamStructure()
		{
			fFormParam.FormHandle = ObdelixHandle;
			fFormParam.Caption = Text;
			fFormParam.ItemType = fItemType;
			fFormParam.Layout = fObdelixLayout;
			fFormParam.Count = 0;
			fFormParam.List = IntPtr.Zero;
			fFormParam.MainPos = fAppWindow != null ? fAppWindow.MainPos : new WindowsAPI.WINDOWPOS();
		}

		internal bool IsInspector()
		{
			return fItemType >= 10 && fItemType <= 13;
		}

		/// <summary>
		/// Calls OnOBDELIXPostMessageReceived later, from the form's message queue.
		/// </summary>
		internal void OBDELIXPostMessage(IntPtr wParam, IntPtr lParam)
		{
			BeginInvoke(new Action<IntPtr, IntPtr>(OnOBDELIXPostMessageReceived), wParam, lParam);
		}
		#endregion

		#region Show / Hide
		public virtual new void Show()
		{
			if (fAppWindowProperty.WindowHandle != IntPtr.Zero)
				Show(fAppWindowProperty);
			else
				base.Show();
		}

		public virtual new void Hide()
		{
			if (fHooked)
			{
				if (fContainerForm != null && fContainerForm.ListForm.Count > 1)
				{
					// Another form of the region takes it over, then drops this form from its list.
					int own = fContainerForm.GetIndex(FormParam);
					ObdelixExtract(own > 0 ? own - 1 : 1);
					LeaveRegionList();
				}
				else
					Undock(true);
			}
			else if (fAppWindow != null)
				LeaveRegionList();
			fInjected = false;
			base.Visible = false;
		}

		/// <summary>
		/// Docks the form as the properties say: into the region of another add-in's form that
		/// holds the same edge of the same window, or as the owner of a new region.
		/// </summary>
		internal void Show(AppWindowProperty appWindowProperty)
		{
			using (new LogIndent("OBDELIXForm.Show"))
			{
				fAppWindowProperty = appWindowProperty;
				fHostHandle = appWindowProperty.HostHandle;
				fItemType = appWindowProperty.ItemType;
				fHostVersion = appWindowProperty.HostVersion;
				if (!fIsClientLayout)
					fObdelixLayout = (OBDELIXWindowLayout)appWindowProperty.Layout;
				if (fHooked)
				{
					ShowOnTop();
					return;
				}
				if (fAppWindow == null)
					CreateObdelixObjectInstances();
				fTheme.Initialize(fHostVersion, fItemType, fHostHandle);
				fContainerForm.Pane.Initialize(fHostVersion, fItemType, fHostHandle);
				fSplitter.Initialize(fHostVersion, fItemType, fHostHandle);

				IntPtr window = appWindowProperty.WindowHandle;
				if (appWindowProperty.ContainerType == 1)
				{
					// The form docks into a window put between the host window and its parent.
					if (fEmulateWindowObject == null)
					{
						fEmulateWindowObject = new ObdelixWMIEmulateWindow(window);
						fEmulateWindow = fEmulateWindowObject.Handle;
					}
					window = fEmulateWindow;
				}
				fAppWindow.Handle = window;
				fAppWindow.Parent = WindowsAPI.GetParent(window);

				// The form becomes a child window beside the host window.
				WindowsAPI.SetWindowLong2CheckUnicode(ObdelixHandle, WindowsAPI.GWL_STYLE, WindowsAPI.WS_CHILD | WindowsAPI.WS_CLIPSIBLINGS);
				WindowsAPI.SetParent(ObdelixHandle, fAppWindow.Parent);
				LoadLayoutSettings();
				InitFormParamStructure();

				if (JoinRegion())
					return;
				HookHostWindow();
				ShowOnTop();
			}
		}

		/// <summary>
		/// Shows the form in its region: the host gives up the region's room, and the form, its
		/// header and its splitter are placed there.
		/// </summary>
		internal void ShowOnTop()
		{
			fInjected = true;
			InitFormParamStructure();
			if (fContainerForm.ListForm.Count == 0)
			{
				fContainerForm.AddForm(fFormParam);
				fContainerForm.Pane.SetItemsList();
			}
			fContainerForm.SetItemCaption(fFormParam, Text);
			base.Visible = true;
			RecalcScreenPosition();
			fAppWindow.ObdelixRefresh();
			if (fObdelixLayout != OBDELIXWindowLayout.Client)
				fSplitter.Show();
			ShowHeader();
		}

		/// <summary>
		/// Hides the form as part of hiding every form of its region.
		/// </summary>
		internal void HideByManager()
		{
			Undock(true);
			base.Visible = false;
		}

		/// <summary>
		/// Shows the form at index of the region's list: this form hands the region over to it,
		/// with the list, the host position and the region's state.
		/// </summary>
		internal void ObdelixExtract(int index)
		{
			ObdelixFormParam target = (ObdelixFormParam)fContainerForm.ListForm[index];
			if (target.FormHandle == ObdelixHandle)
			{
				ShowOnTop();
				return;
			}
			ObdelixFormParam[] list = (ObdelixFormParam[])fContainerForm.ListForm.ToArray(typeof(ObdelixFormParam));
			ObdelixRegionParam region = new ObdelixRegionParam();
			region.State = fFormRegion.State;
			region.Size = RegionSize;
			IntPtr host = fAppWindow.Handle;
			IntPtr listPtr = ObdelixMarshal.NewPtr(list);
			IntPtr regionPtr = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(ObdelixRegionParam)));
			IntPtr paramPtr = IntPtr.Zero;
			try
			{
				target.Count = list.Length;
				target.List = listPtr;
				target.MainPos = fAppWindow.MainPos;
				paramPtr = ObdelixMarshal.NewPtr(target);
				Marshal.StructureToPtr(region, regionPtr, false);
				Undock(false);
				base.Visible = false;
				// The target hooks the host window; its AppWindow then takes the list.
				WindowsAPI.SendMessage(target.FormHandle, (int)SubclassMessages.msgObdelixCommand, (IntPtr)ObdelixCommand.obdelixTakeRegion, IntPtr.Zero);
				WindowsAPI.SendMessage(host, (int)SubclassMessages.msgSetContainer, regionPtr, paramPtr);
			}
			finally
			{
				Marshal.FreeHGlobal(listPtr);
				Marshal.FreeHGlobal(regionPtr);
				if (paramPtr != IntPtr.Zero) Marshal.FreeHGlobal(paramPtr);
			}
		}

		/// <summary>
		/// Collapses or restores the region (the splitter's button and double click).
		/// </summary>
		internal void SetFormRegionState()
		{
			fFormRegion.State = fFormRegion.State == ObdelixRegionState.ssNormal ? ObdelixRegionState.ssMinimize : ObdelixRegionState.ssNormal;
			fAppWindow.ObdelixRefresh();
			ShowHeader();
			SaveLayoutSettings();
		}

		private void ShowHeader()
		{
			bool collapsed = fFormRegion.State == ObdelixRegionState.ssMinimize && !EnableSize;
			if (fContainerForm.ListForm.Count >= MinFormOnContainerWhenShowHeader && !collapsed)
				fContainerForm.Pane.Show();
			else
				fContainerForm.Pane.Hide();
		}

		/// <summary>
		/// Joins the region another add-in's form holds on the same edge of the same window; that
		/// form lists this one and hands the region over to it.
		/// </summary>
		private bool JoinRegion()
		{
			IntPtr host = fAppWindow.Handle;
			if ((int)WindowsAPI.SendMessage(host, (int)SubclassMessages.msgExistsLayout, (IntPtr)(int)fObdelixLayout, IntPtr.Zero) != ResultTrue)
				return false;
			IntPtr p = ObdelixMarshal.NewPtr(fFormParam);
			try
			{
				if ((int)WindowsAPI.SendMessage(host, (int)SubclassMessages.msgAddForm, IntPtr.Zero, p) != ResultTrue)
					return false;
				WindowsAPI.SendMessage(host, (int)SubclassMessages.msgSetActivate, IntPtr.Zero, p);
				return true;
			}
			finally
			{
				Marshal.FreeHGlobal(p);
			}
		}

		/// <summary>Drops this form from the list of the region's owner.</summary>
		private void LeaveRegionList()
		{
			if (fAppWindow.Handle == IntPtr.Zero) return;
			InitFormParamStructure();
			IntPtr p = ObdelixMarshal.NewPtr(fFormParam);
			try
			{
				WindowsAPI.SendMessage(fAppWindow.Handle, (int)SubclassMessages.msgDeleteForm, IntPtr.Zero, p);
			}
			finally
			{
				Marshal.FreeHGlobal(p);
			}
		}

		/// <summary>
		/// Puts this form's AppWindow into the host window's procedure chain: on top when no other
		/// region hooks the window, else below the docked regions and above a client one.
		/// </summary>
		private void HookHostWindow()
		{
			if (fHooked) return;
			IntPtr host = fAppWindow.Handle;
			if ((int)WindowsAPI.SendMessage(host, (int)SubclassMessages.msgExists, IntPtr.Zero, IntPtr.Zero) == ResultTrue)
			{
				fAppWindow.SetAddress(host);
				IntPtr mine = Marshal.AllocHGlobal(IntPtr.Size);
				IntPtr old = Marshal.AllocHGlobal(IntPtr.Size);
				try
				{
					Marshal.WriteIntPtr(mine, fAppWindow.NewWindowProcPointer);
					Marshal.WriteIntPtr(old, IntPtr.Zero);
					if ((int)WindowsAPI.SendMessage(host, (int)SubclassMessages.msgSetLatestProc, mine, old) == ResultTrue)
						fAppWindow.OldWindowProc = Marshal.ReadIntPtr(old);
					else
					{
						fAppWindow.SetCurrentProcToOldWindowProc();
						fAppWindow.SetNewWindowProc();
					}
				}
				finally
				{
					Marshal.FreeHGlobal(mine);
					Marshal.FreeHGlobal(old);
				}
			}
			else
			{
				fAppWindow.SetCurrentProcToOldWindowProc();
				fAppWindow.SetNewWindowProc();
			}
			// The region starts from the host's position in its parent's client coordinates.
			WindowsAPI.RECT rect;
			WindowsAPI.GetWindowRect(host, out rect);
			WindowsAPI.MapWindowPoints(IntPtr.Zero, fAppWindow.Parent, ref rect, 2);
			WindowsAPI.WINDOWPOS mainPos = fAppWindow.MainPos;
			mainPos.hwnd = host;
			mainPos.x = rect.Left;
			mainPos.y = rect.Top;
			mainPos.cx = rect.Right - rect.Left;
			mainPos.cy = rect.Bottom - rect.Top;
			fAppWindow.MainPos = mainPos;
			fHooked = true;
		}

		/// <summary>Takes this form's AppWindow out of the host window's procedure chain.</summary>
		private void UnhookHostWindow()
		{
			if (!fHooked) return;
			if (fAppWindow.CurrentProcEqualMyNewProc())
				fAppWindow.RestoreOldWindowProc();
			else
			{
				IntPtr mine = Marshal.AllocHGlobal(IntPtr.Size);
				IntPtr old = Marshal.AllocHGlobal(IntPtr.Size);
				try
				{
					Marshal.WriteIntPtr(mine, fAppWindow.NewWindowProcPointer);
					Marshal.WriteIntPtr(old, fAppWindow.OldWindowProc);
					WindowsAPI.SendMessage(fAppWindow.Handle, (int)SubclassMessages.msgDelProc, mine, old);
				}
				finally
				{
					Marshal.FreeHGlobal(mine);
					Marshal.FreeHGlobal(old);
				}
			}
			fHooked = false;
		}

		/// <summary>
		/// Leaves the host: unhooks it, hides the form's header and splitter, and, when restoreHost
		/// is set, gives the host its whole room back.
		/// </summary>
		private void Undock(bool restoreHost)
		{
			if (!fHooked) return;
			SaveLayoutSettings();
			UnhookHostWindow();
			fInjected = false;
			fSplitter.Hide();
			fContainerForm.Pane.Hide();
			fContainerForm.ListForm.Clear();
			if (restoreHost)
			{
				WindowsAPI.WINDOWPOS mainPos = fAppWindow.MainPos;
				WindowsAPI.SetWindowPosAndRestoreStyle(fAppWindow.Handle, WindowsAPI.HWND_TOP, mainPos.x, mainPos.y, mainPos.cx, mainPos.cy,
					WindowsAPI.SWP_NOZORDER | WindowsAPI.SWP_NOACTIVATE);
			}
		}
		#endregion

		#region Layout
		/// <summary>The region's size across its edge.</summary>
		private int RegionSize
		{
			get
			{
				return (fObdelixLayout == OBDELIXWindowLayout.Top || fObdelixLayout == OBDELIXWindowLayout.Bottom) ? UserHeight : UserWidth;
			}
		}

		/// <summary>
		/// Computes where the form goes (ScreenPos) and what remains for the host
		/// (appWindow.ScreenPos) from the host's full position (appWindow.MainPos), taking the
		/// header, the splitter and a finished splitter drag into account.
		/// </summary>
		internal void RecalcScreenPosition()
		{
			if (fSplitter != null && !EnableSize)
			{
				switch (fObdelixLayout)
				{
					case OBDELIXWindowLayout.Left: UserWidth += fSplitter.DeltaX; break;
					case OBDELIXWindowLayout.Right: UserWidth -= fSplitter.DeltaX; break;
					case OBDELIXWindowLayout.Top: UserHeight += fSplitter.DeltaY; break;
					case OBDELIXWindowLayout.Bottom: UserHeight -= fSplitter.DeltaY; break;
				}
				fSplitter.DeltaX = 0;
				fSplitter.DeltaY = 0;
			}
			bool minimized = fFormRegion.State == ObdelixRegionState.ssMinimize;
			// A collapsed region keeps only its splitter (EN in ObdelixSplitter.RecalcScreenPosition).
			bool collapsed = minimized && !EnableSize;
			int header = 0;
			if (!collapsed && fContainerForm != null && fContainerForm.ListForm.Count >= MinFormOnContainerWhenShowHeader)
				header = fContainerForm.Pane.HeaderHeight;
			int split = 0;
			if (fSplitter != null && fObdelixLayout != OBDELIXWindowLayout.Client)
				split = minimized ? fSplitter.Depth.Collapsed : fSplitter.Depth.Normal;
			int width = collapsed ? 0 : UserWidth;
			int height = collapsed ? 0 : UserHeight;
			int offset = fAppWindowProperty.Offset;

			WindowsAPI.WINDOWPOS main = fAppWindow.MainPos;
			WindowsAPI.WINDOWPOS host = main;
			ScreenPos.hwnd = ObdelixHandle;
			switch (fObdelixLayout)
			{
				case OBDELIXWindowLayout.Left:
					SetPos(main.x, main.y + header + offset, width, main.cy - header - 2 * offset);
					host.x = main.x + width + split;
					host.cx = main.cx - width - split;
					break;
				case OBDELIXWindowLayout.Right:
					SetPos(main.x + main.cx - width, main.y + header + offset, width, main.cy - header - 2 * offset);
					host.cx = main.cx - width - split;
					break;
				case OBDELIXWindowLayout.Top:
					SetPos(main.x + offset, main.y + header, main.cx - 2 * offset, height);
					host.y = main.y + header + height + split;
					host.cy = main.cy - header - height - split;
					break;
				case OBDELIXWindowLayout.Bottom:
					SetPos(main.x + offset, main.y + main.cy - height, main.cx - 2 * offset, height);
					host.cy = main.cy - height - header - split;
					break;
				case OBDELIXWindowLayout.Client:
					SetPos(main.x, main.y + header, main.cx, main.cy - header);
					break;
			}
			ScreenPos.hwndInsertAfter = PositionInZOrder;
			ScreenPos.flags = WindowsAPI.SWP_NOACTIVATE | (PositionInZOrder == IntPtr.Zero ? WindowsAPI.SWP_NOZORDER : 0);
			fAppWindow.ScreenPos = host;
			OffsetFormPosition(fObdelixLayout);
		}

		private void SetPos(int x, int y, int cx, int cy)
		{
			ScreenPos.x = x;
			ScreenPos.y = y;
			ScreenPos.cx = cx;
			ScreenPos.cy = cy;
		}

		private void LoadLayoutSettings()
		{
			if (fUserSizeLoaded) return;
			fUserSizeLoaded = true;
			fUserWidth = Width;
			fUserHeight = Height;
			using (RegistryKey key = ObdelixRegistryKey())
			using (RegistryKey layout = key.OpenSubKey(LayoutSubKey))
			{
				if (layout == null) return;
				fUserWidth = Convert.ToInt32(layout.GetValue("Width", fUserWidth));
				fUserHeight = Convert.ToInt32(layout.GetValue("Height", fUserHeight));
				fFormRegion.State = (ObdelixRegionState)(Convert.ToInt32(layout.GetValue("State", 0)) & 3);
			}
		}

		private void SaveLayoutSettings()
		{
			if (!fUserSizeLoaded) return;
			using (RegistryKey key = ObdelixRegistryKey())
			using (RegistryKey layout = key.CreateSubKey(LayoutSubKey))
			{
				layout.SetValue("Width", fUserWidth);
				layout.SetValue("Height", fUserHeight);
				layout.SetValue("State", (int)fFormRegion.State);
			}
		}

		private string LayoutSubKey
		{
			get { return GetType().FullName + "." + ObdelixLayoutKey(); }
		}
		#endregion

		#region Messages
		/// <summary>
		/// A child of the host window was created or destroyed: the host may have been laid out
		/// anew, so the region is laid out again once the change is done.
		/// </summary>
		internal void DoAppWindowProcessWM_PARENTNOTIFY(IntPtr hwnd, int uMsg, IntPtr wParam, IntPtr lParam)
		{
			int childEvent = (int)wParam & 0xFFFF;
			if ((childEvent == 1 || childEvent == 2) && fInjected) // WM_CREATE, WM_DESTROY
				WindowsAPI.PostMessage(ObdelixHandle, (int)SubclassMessages.msgObdelixCommand, (IntPtr)ObdelixCommand.obdelixRefresh, IntPtr.Zero);
		}

		protected override void WndProc(ref Message m)
		{
			if (m.Msg == (int)SubclassMessages.msgObdelixCommand)
			{
				switch ((int)m.WParam)
				{
					case (int)ObdelixCommand.obdelixIsForm:
						m.Result = (IntPtr)ResultTrue;
						return;
					case (int)ObdelixCommand.obdelixFocused:
						fActive = m.LParam != IntPtr.Zero;
						if (fActive) OnOBDELIXEnter(); else OnOBDELIXLeave();
						return;
					case (int)ObdelixCommand.obdelixRestoreFocus:
						if (ActiveControl != null) ActiveControl.Focus(); else Focus();
						return;
					case (int)ObdelixCommand.obdelixTakeRegion:
						HookHostWindow();
						m.Result = (IntPtr)ResultTrue;
						return;
					case (int)ObdelixCommand.obdelixRefresh:
						if (fInjected) fAppWindow.ObdelixRefresh();
						return;
					case (int)CommandsIntegration.commDeactivate:
						if (fHooked) Undock(true);
						fInjected = false;
						base.Visible = false;
						return;
				}
			}
			base.WndProc(ref m);
		}

		protected override void OnTextChanged(EventArgs e)
		{
			base.OnTextChanged(e);
			if (fInjected)
				fContainerForm.SetItemCaption(fFormParam, Text);
		}

		/// <summary>
		/// Every key a control of the docked form gets is first offered to the key filter
		/// (msgObdelixCommand, obdelixKeyFilter); a key the filter sends to the host is posted to
		/// the host window instead.
		/// </summary>
		protected override bool ProcessKeyPreview(ref Message m)
		{
			if (fInjected && (m.Msg == 0x0100 || m.Msg == 0x0101 || m.Msg == 0x0104 || m.Msg == 0x0105)) // WM_(SYS)KEYDOWN, WM_(SYS)KEYUP
			{
				OBDELIXAuditKeys keys = new OBDELIXAuditKeys();
				OBDELIXKeyInfo info = new OBDELIXKeyInfo();
				info.KeyCode = (Keys)((int)m.WParam) & Keys.KeyCode;
				info.KeyValue = (int)m.WParam & 0xFFFF;
				info.Alt = keys[Keys.Menu].State == AuditKeyState.csPressed;
				info.Control = keys[Keys.ControlKey].State == AuditKeyState.csPressed;
				info.Shift = keys[Keys.ShiftKey].State == AuditKeyState.csPressed;
				info.State = (m.Msg == 0x0100 || m.Msg == 0x0104) ? AuditKeyState.csPressed : AuditKeyState.csReleased;
				IntPtr p = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(OBDELIXKeyInfo)));
				try
				{
					Marshal.StructureToPtr(info, p, false);
					Message filter = Message.Create(ObdelixHandle, (int)SubclassMessages.msgObdelixCommand, (IntPtr)ObdelixCommand.obdelixKeyFilter, p);
					WndProc(ref filter);
					if (filter.Result != IntPtr.Zero) // not SendToTaskPane
					{
						WindowsAPI.PostMessage(fHostHandle, m.Msg, m.WParam, m.LParam);
						return true;
					}
				}
				finally
				{
					Marshal.FreeHGlobal(p);
				}
			}
			return base.ProcessKeyPreview(ref m);
		}
		#endregion

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (fHooked)
					Undock(true);
				else if (fAppWindow != null)
					LeaveRegionList();
				if (fSplitter != null) fSplitter.Dispose();
				if (fContainerForm != null) fContainerForm.Dispose();
				if (fTheme != null) fTheme.Dispose();
				if (fAppWindow != null) fAppWindow.Dispose();
				if (fEmulateWindowObject != null) fEmulateWindowObject.Dispose();
				fSplitter = null;
				fContainerForm = null;
				fTheme = null;
				fAppWindow = null;
				fEmulateWindowObject = null;
			}
			base.Dispose(disposing);
		}
	}
}
