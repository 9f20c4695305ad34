/*
 * Wraps an existing control in a new child window that fills the control's parent, moving the
 * control inside it and returning it on Dispose. The wrapper answers private messages:
 * msgWMIGetControl returns the wrapped control, msgWMIPosChange resizes the wrapper when the
 * parent's client area or the control's size changed, and msgWMISetPos resizes the control on a
 * new thread, dropping requests that a newer one has superseded. Offsets measured at construction
 * are subtracted from every requested size, and fResponse gates all handling.
 */
namespace ObroVik.Extensions
{
    using System.Threading;
	using System.Windows.Forms;
	using System;
	internal class ObdelixWMIEmulateWindow : NativeWindow, IDisposable 
	{
        private const int SWP_NOREDRAW = 0x0008;

		public ObdelixWMIEmulateWindow(IntPtr ControlHandle)
		{
            Log.AddMessage("ObdelixWMIEmulateWindow");
            Log.AddIndent();
            try
            {
                CreateParams cp = new CreateParams();
                cp.Caption = Utils.ObdelixWMIEmulateWindowCaption;
                CreateHandle(cp);
                // The style is replaced after creation, turning the window into a visible child.
                WindowsAPI.SetWindowLong2CheckUnicode(Handle, WindowsAPI.GWL_STYLE, WindowsAPI.WS_CHILD | WindowsAPI.WS_CLIPSIBLINGS | WindowsAPI.WS_VISIBLE );
                fControlHandle = ControlHandle;
                fResponse = true;
                // A zero or negative handle leaves the window created but wrapping nothing.
                if ((int)fControlHandle > 0)
                {
                    WindowsAPI.RECT rect;
                    WindowsAPI.GetWindowRect(fControlHandle, out rect);
                    Log.AddMessage("fControlHandle.Rect" + rect.ToString());
                    WindowsAPI.GetWindowRect(WindowsAPI.GetParent(fControlHandle), out fRect);
                    Log.AddMessage("Parent.fControlHandle.Rect" + fRect.ToString());
                    // Border allowance between parent and control. Example: parent 800 wide and
                    // control 780 gives 800 - 780 - 4 = 16, so a later requested cx of 1000 sizes
                    // the control to 984.
                    OffsetX = (fRect.Right - fRect.Left) - (rect.Right - rect.Left) - 4;
                    OffsetY = (fRect.Bottom - fRect.Top) - (rect.Bottom - rect.Top) - 4;
                    // The wrapper joins the control's parent first, then fills that parent's
                    // client area from 0,0.
                    WindowsAPI.SetParent(Handle, WindowsAPI.GetParent(fControlHandle));
                    WindowsAPI.GetClientRect(WindowsAPI.GetParent(fControlHandle), out fRect);
                    MainPos.x = 0;
                    MainPos.y = 0;
                    MainPos.cx = fRect.Right - fRect.Left;
                    MainPos.cy = fRect.Bottom - fRect.Top;
                    //-----------------------------------------------------------
                    WindowsAPI.SetWindowPosAndRestoreStyle(Handle, WindowsAPI.HWND_TOP,
                                                    MainPos.x, MainPos.y, MainPos.cx, MainPos.cy, WindowsAPI.SWP_NOZORDER | WindowsAPI.SWP_NOACTIVATE);
                    //-----------------------------------------------------------
                    fParentControlHandle = WindowsAPI.GetParent(fControlHandle);
                    // The original parent is recorded just above, before the control becomes a
                    // child of the wrapper.
                    WindowsAPI.SetParent(fControlHandle, Handle);
                    WindowsAPI.ShowWindowAsync(Handle, (int)WindowsAPI.SHOWWINDOW.SW_SHOW);
                    // Baseline the control size is compared against in msgWMIPosChange.
                    WindowsAPI.GetClientRect(fControlHandle, out fControlRect);
                }
			}
			finally
			{
                Log.RemoveIndent();
			}
		}
		#region Dispose

        public void Dispose()
		{
            // The control is returned only if both it and its original parent still exist; the
            // wrapper is then hidden, moved to the desktop and destroyed.
            if (WindowsAPI.IsWindow(fParentControlHandle))
			{
                if (WindowsAPI.IsWindow(fControlHandle))
				{
                    WindowsAPI.SetParent(fControlHandle, fParentControlHandle);
                }
			}
            fParentControlHandle = IntPtr.Zero;
            WindowsAPI.ShowWindow(Handle, WindowsAPI.SHOWWINDOW.SW_HIDE);
            WindowsAPI.SetParent(Handle, WindowsAPI.GetDesktopWindow());
            DestroyHandle();
		} 
		#endregion

        /// <summary>
        /// Synchronous form of the resize under the shared lock; data must be a boxed WINDOWPOS.
        /// </summary>
        private void ProcessWMISetPos (object data)
        {
            lock(lockObject) 
            { 
                WindowsAPI.WINDOWPOS WP = (WindowsAPI.WINDOWPOS)data;
                WindowsAPI.SetWindowPosAndRestoreStyle(fControlHandle, WindowsAPI.HWND_TOP,
                    0, 0, WP.cx - OffsetX, WP.cy - OffsetY, WindowsAPI.SWP_NOMOVE | SWP_NOREDRAW | WindowsAPI.SWP_NOACTIVATE | WindowsAPI.SWP_DRAWFRAME );
            }
        }
        /// <summary>
        /// The lock is static, so every instance shares it. It is used by ProcessWMISetPos and
        /// ProcessWMISetPosClass.Work.
        /// </summary>
        private static object lockObject = new object();

        /// <summary>
        /// Copies the handle, rectangle and offsets at request time, so the worker thread reads
        /// only fSetPosSeq from the window.
        /// </summary>
        private class ProcessWMISetPosClass
        {
            private WindowsAPI.WINDOWPOS WP;
            private int OffsetX;
            private int OffsetY;
            private IntPtr fControlHandle = IntPtr.Zero;
            internal ObdelixWMIEmulateWindow Owner;
            internal int Seq;
            
            public ProcessWMISetPosClass (IntPtr fControlHandle, WindowsAPI.WINDOWPOS WP, int OffsetX, int OffsetY)
            {
                this.fControlHandle = fControlHandle;
                this.WP = WP;
                this.OffsetX = OffsetX;
                this.OffsetY = OffsetY;
            }
            public void Work()
            {
                lock (lockObject)
                {
                    // Skips a stale request. Example: if requests 5 and 6 are posted and worker 5
                    // runs after 6 was numbered, it returns without resizing.
                    if (Owner != null && Seq != Thread.VolatileRead(ref Owner.fSetPosSeq))
                        return;
                    // SWP_NOMOVE keeps the control's position, so only the size changes.
                    WindowsAPI.SetWindowPosAndRestoreStyle(fControlHandle, WindowsAPI.HWND_TOP,
                        0, 0, WP.cx - OffsetX, WP.cy - OffsetY, WindowsAPI.SWP_NOMOVE | SWP_NOREDRAW | WindowsAPI.SWP_NOACTIVATE | WindowsAPI.SWP_DRAWFRAME );
                }
            }
        }

        private IntPtr fParentControlHandle;

        /// <summary>
        /// Incremented on the window's thread for each msgWMISetPos; workers compare it under the
        /// lock.
        /// </summary>
        private int fSetPosSeq;

        private IntPtr fControlHandle;

        /// <summary>
        /// Wrapper size; msgWMIPosChange grows or shrinks it by the parent's size change.
        /// </summary>
        private WindowsAPI.WINDOWPOS MainPos;

        /// <summary>
        /// Parent window rectangle at first, then the parent's client rectangle from the second
        /// GetClientRect onward.
        /// </summary>
        private WindowsAPI.RECT fRect;

        private WindowsAPI.RECT fControlRect;

        private int OffsetX;

        private int OffsetY;

	    /// <summary>
	    /// Set in the constructor; while false every message goes straight to default processing.
	    /// </summary>
	    internal bool fResponse; 

		/// <summary>
		/// Process messages.
		/// </summary>
		/// <param name="m">Windows Message.</param>
		protected override void WndProc(ref Message m)
		{
			if (fResponse == false)
			{
				//process no messages
				base.WndProc(ref m);
			}
			else
			{
				try
				{
                    if (m.Msg == 0)
                    {
                        Log.AddMessage("ObdelixWMIEmulateWindow.WndProc: Mesaage = NULL");
                        base.WndProc(ref m);
                        return;
                    }
                    if (m.Msg == (int)SubclassMessages.msgWMIGetControl)
					{
                        m.Result = fControlHandle;
                        return;
                    }
                    // A parent size change wins; only when the parent is unchanged does a control
                    // size change trigger a re-apply. Example: parent width 800 to 820 gives
                    // SizeChangedX 20 and MainPos.cx grows by 20.
                    if (m.Msg == (int)SubclassMessages.msgWMIPosChange)
                    {
                        WindowsAPI.RECT rect;
                        WindowsAPI.RECT parentRect;
                        WindowsAPI.GetClientRect(fControlHandle, out rect);
                        int SizeChangedX, SizeChangedY;
                        bool SizeFormChanged = false;
                        // This test checks the width change and the height change separately, so
                        // a change in either one counts as a change.
                        SizeFormChanged = ((rect.Right - rect.Left) - (fControlRect.Right - fControlRect.Left)) != 0 ||
                            ((rect.Bottom - rect.Top) - (fControlRect.Bottom - fControlRect.Top)) != 0;
                        WindowsAPI.GetClientRect(WindowsAPI.GetParent(Handle), out parentRect);
                        SizeChangedX = ((parentRect.Right - parentRect.Left) - (fRect.Right - fRect.Left));
                        SizeChangedY = ((parentRect.Bottom - parentRect.Top) - (fRect.Bottom - fRect.Top));
                        if ((0 != SizeChangedX) || (0 != SizeChangedY))
                        {
                            // The new parent size becomes the baseline, so the same change is not
                            // applied twice.
                            fRect = parentRect;
                            MainPos.cx = MainPos.cx + SizeChangedX;
                            MainPos.cy = MainPos.cy + SizeChangedY;
                            WindowsAPI.SetWindowPosAndRestoreStyle(Handle, WindowsAPI.HWND_TOP, 
                                 0 , 0, MainPos.cx, MainPos.cy, WindowsAPI.SWP_NOACTIVATE |
                                                                                 WindowsAPI.SWP_NOMOVE | WindowsAPI.SWP_NOZORDER);
                        }
                        else
                        {
                            if (SizeFormChanged == true)
                            {
                                fControlRect = rect;
                                WindowsAPI.SetWindowPosAndRestoreStyle(Handle, WindowsAPI.HWND_TOP, 
                                    0, 0, MainPos.cx, MainPos.cy, WindowsAPI.SWP_NOACTIVATE |
                                                                                 WindowsAPI.SWP_NOMOVE | WindowsAPI.SWP_NOZORDER);
                            }
                        }
                    }
                    if (m.Msg == (int)SubclassMessages.msgWMISetPos)
					{
                        WindowsAPI.WINDOWPOS WP;
                        // The rectangle is copied out of lParam before the thread starts, as the
                        // sender may free that buffer once the send returns.
                        WP = ObdelixMarshal.PtrToWINDOWPOS(m.LParam);
                        ProcessWMISetPosClass proc = new ProcessWMISetPosClass(fControlHandle, WP, OffsetX, OffsetY);
                        proc.Owner = this;
                        // Each request takes a new sequence number so any older worker still
                        // waiting can see it is stale.
                        proc.Seq = Interlocked.Increment(ref fSetPosSeq);
                        System.Threading.Thread procThread = new Thread(new ThreadStart(proc.Work));
                        procThread.Start();
                    }
                    if (m.Msg == WindowsAPI.WM_ERASEBKGND)
                    {
                        // Reports the background as erased, so the wrapper never paints one.
                        m.Result = (IntPtr)1;
                        return;
                    }
					base.WndProc(ref m);
				}
				catch (Exception ex)
				{
                    // Logged, then the message still gets default processing.
                    Log.AddException(ex.Message, string.Format("ObdelixWMIEmulateWindow.WndProc({0:x}; {1:x}; {2:x})",
                                                    m.Msg, (int)m.WParam, (int)m.LParam));

					base.WndProc(ref m);
				}
			}
		}
	}
}
