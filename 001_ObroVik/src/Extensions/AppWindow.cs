/*
 * Installs WndProc as the window procedure of a host window and passes every message it does not
 * consume to OldWindowProc, the procedure it replaced. On WM_WINDOWPOSCHANGING it asks the owner
 * form to recompute its rectangle, writes that rectangle back into the message, and repositions
 * the form, splitter and task pane around the host call. Private SubclassMessages let instances
 * chained on one host query each other, hand forms to a shared container, and splice procedures in
 * or out by rewriting each other's OldWindowProc. Handle must be assigned before SetNewWindowProc,
 * RestoreOldWindowProc or ObdelixRefresh are used.
 */
namespace ObroVik.Extensions
{
	using System;
	using System.Runtime.InteropServices;
	/// <summary>
	/// Replaces the window procedure of a host window so a OBDELIXForm can lay itself out when the
	/// host moves. Several instances can chain on one host window, and they pass the previous
	/// procedure along through private messages.
	/// </summary>
	internal class AppWindow : IDisposable
	{
        /// <summary>
        /// Every private-message reply meaning yes is compared with this exact value, so a chained
        /// procedure that answers 0 or any other number is read as no.
        /// </summary>
        private const int ResultTrue = 77;
        private const int SWP_NOREDRAW = 0x0008;

		public AppWindow(OBDELIXForm owner)
		{
			this.owner = owner;
            // The native window keeps only a function pointer, so this field is what holds the
            // delegate alive while it is installed.
            NewWindowProc = new WindowsAPI.WindowsProc(WndProc);
		}

        #region GetAddress for myNewWindowProc
        /// <summary>
        /// Learns the native pointer the system assigns to NewWindowProc without leaving it
        /// installed: it swaps the delegate in, reads GWL_WNDPROC back, and in finally restores the
        /// previous procedure. Meanwhile GettingAddress makes WndProc forward everything to
        /// OldWindowProc, which holds the host's real procedure for the duration.
        /// </summary>
        public IntPtr SetAddress(IntPtr AnyWindowHandle)
        {
            // Once known, the pointer is returned without touching the window again.
            if (NewWindowProcPointer != IntPtr.Zero)
                return NewWindowProcPointer;
            GettingAddress = true;
            // OldWindowProc is borrowed during the swap, so its chain value is saved here and put
            // back in finally.
            IntPtr tmp = OldWindowProc;
            OldWindowProc = WindowsAPI.GetWindowLongCheckUnicode(AnyWindowHandle, WindowsAPI.GWL_WNDPROC);

            try 
            {
                WindowsAPI.SetWindowProcCheckUnicode(AnyWindowHandle, WindowsAPI.GWL_WNDPROC, NewWindowProc);
                NewWindowProcPointer = WindowsAPI.GetWindowLongCheckUnicode(AnyWindowHandle, WindowsAPI.GWL_WNDPROC);
                return NewWindowProcPointer;
            }
            finally
            {
                // Runs even when installation throws, so the host is always left with the
                // procedure it had before.
                WindowsAPI.SetWindowLong2CheckUnicode(AnyWindowHandle, WindowsAPI.GWL_WNDPROC, (uint)OldWindowProc);
                GettingAddress = false;
                OldWindowProc = tmp;
            }
        }
        #endregion

		#region Dispose
        public void Dispose()
		{
			Dispose(true);
		}

        /// <summary>
        /// With disposing true only the owner reference is cleared and finalization is skipped; the
        /// finalizer path does nothing. The window procedure stays installed, so
        /// RestoreOldWindowProc is a separate step.
        /// </summary>
        public void Dispose(bool disposing)
		{
			if(disposing)
			{
				owner = null;
				System.GC.SuppressFinalize(this);
			}
		}

		~AppWindow()
		{
			Dispose(false);
		}
		#endregion

        #region ResizeWindow
        /// <summary>
        /// Applies the owner's computed ScreenPos to the form window, keeping its Z-order slot,
        /// then redraws the border.
        /// </summary>
        internal void ResizeForm()
        {
            WindowsAPI.WINDOWPOS ScreenPos = owner.ScreenPos;
            WindowsAPI.SetWindowPosAndRestoreStyle(owner.Handle, owner.PositionInZOrder, 
                                                     ScreenPos.x, ScreenPos.y, ScreenPos.cx, ScreenPos.cy, ScreenPos.flags);
            //set border
            owner.DrawBorder();
        }

        internal void ResizeSplitter()
        {
            ObdelixSplitter mySplitter = owner.Splitter;
            // A form without a splitter skips this step.
            if (mySplitter != null)
            {
                WindowsAPI.WINDOWPOS ScreenPos = mySplitter.ScreenPos;
                WindowsAPI.SetWindowPosAndRestoreStyle(mySplitter.Handle, mySplitter.PositionInZOrder, 
                    ScreenPos.x, ScreenPos.y, ScreenPos.cx, ScreenPos.cy, ScreenPos.flags);
                mySplitter.Invalidate(true);
            }
        }

        internal void ResizeTaskPane()
        {
            if (owner.ContainerForm == null) return;
            // The pane is shown only with enough forms to need a header; for example, with the
            // minimum at 2 and one form listed, it is hidden.
            if (owner.ContainerForm.ListForm.Count >= owner.MinFormOnContainerWhenShowHeader)
            {
                WindowsAPI.WINDOWPOS ScreenPos = owner.ContainerForm.Pane.ScreenPos;
                WindowsAPI.SetWindowPosAndRestoreStyle(owner.ContainerForm.Pane.Handle, owner.ContainerForm.Pane.PositionInZOrder, 
                    ScreenPos.x, ScreenPos.y, ScreenPos.cx, ScreenPos.cy, ScreenPos.flags);
            }
            else owner.ContainerForm.Pane.Hide();
        }

        /// <summary>
        /// True when the region got smaller along its docked axis. Example: Left layout,
        /// OldScreenPos.cx 300 and ScreenPos.cx 250 gives true. Client and any other layout always
        /// give false.
        /// </summary>
        internal bool OppositeResize()
        {
            bool Result = false;
            switch (owner.ObdelixLayout)
            {
                case OBDELIXWindowLayout.Left:case OBDELIXWindowLayout.Right:
                    Result = OldScreenPos.cx > ScreenPos.cx;
                    break;
                case OBDELIXWindowLayout.Top:case OBDELIXWindowLayout.Bottom:
                    Result = OldScreenPos.cy > ScreenPos.cy;
                    break;
            }
            return Result;
        }
        #endregion

        #region WndProc
        /// <summary>
        /// Any exception is logged and the message goes to DefWindowProc rather than to the rest of
        /// the chain.
        /// </summary>
        public int WndProc(IntPtr hwnd, int uMsg, IntPtr wParam, IntPtr lParam)
        {
            int Result=0;
            try
            {
                if (uMsg == 0) 
                {
                    Log.AddMessage("AppWindow.WndProc: Message = NULL");
                    return (int)WindowsAPI.CallWindowProc(OldWindowProc, hwnd, uMsg, wParam, lParam);
                }
                // Set only inside SetAddress, where OldWindowProc temporarily holds the host's
                // real procedure.
                if (GettingAddress)
                    return (int)WindowsAPI.CallWindowProc(OldWindowProc, hwnd, uMsg, wParam, lParam);

                int Device = 0;
                switch (uMsg)
                {
                    case WindowsAPI.WM_DESTROY:
                        Log.AddMessage("AppWindow.WM_DESTROY");
                        Log.AddMessage("AppWindow send msgObdelixDestroyEmbededWindow");
                        AppWindowProperty property = owner.fAppWindowProperty;
                        // Tells the receiver window which host and embedded window are going away,
                        // then lets the chain handle WM_DESTROY too.
                        WindowsAPI.SendMessage(property.ReceiverHandle, (int)SubclassMessages.msgObdelixDestroyEmbededWindow, property.HostHandle, property.WindowHandle);
                        break;
                    case WindowsAPI.WM_CLOSE:
                        Log.AddMessage("AppWindow.WM_CLOSE");
                        break;
                    case WindowsAPI.WM_SHOWWINDOW:
                        Log.AddMessage("AppWindow.WM_SHOWWINDOW " + wParam);
                        break;
                    case WindowsAPI.WM_PARENTNOTIFY:
						owner.DoAppWindowProcessWM_PARENTNOTIFY(hwnd, uMsg, wParam, lParam);
                        break;
                    case WindowsAPI.WM_WINDOWPOSCHANGING: 
                        WindowsAPI.WINDOWPOS mainPos = ObdelixMarshal.PtrToWINDOWPOS(lParam);
                        // Example: cx 800 and cy 0 sum to 800, so a change of either dimension
                        // counts.
                        bool SizeChanged = ((mainPos.cx + mainPos.cy) > 0);
                        bool ShowHiden = (((mainPos.flags & WindowsAPI.SWP_NOSIZE) <= 0) || ((mainPos.flags & WindowsAPI.SWP_NOMOVE) <= 0));
                        // Zero-size moves or sizes only record the requested rectangle and then
                        // pass through unchanged.
                        if (!SizeChanged && ShowHiden)
                            MainPos = mainPos;
                        // False only when both SWP_NOREDRAW and SWP_DRAWFRAME are set, the pair
                        // ObdelixWMIEmulateWindow uses, so such calls pass through without
                        // relayout.
                        bool PosChanged = (((mainPos.flags & SWP_NOREDRAW) <= 0) || ((mainPos.flags & WindowsAPI.SWP_DRAWFRAME) <= 0));
                        if ((SizeChanged && PosChanged)) 
                        {
                            // MainPos keeps the host's requested rectangle; lParam is then
                            // overwritten with the recalculated ScreenPos, so the host procedure
                            // sees the reduced rectangle.
                            MainPos = mainPos;
                            this.OldScreenPos = this.ScreenPos;
                            owner.RecalcScreenPosition();
                            ObdelixMarshal.SaveToExistsPtr(ScreenPos, lParam);

                            if (owner.Splitter != null)
                                owner.Splitter.RecalcScreenPosition();
                            if (owner.ContainerForm != null)
                                owner.ContainerForm.Pane.RecalcScreenPosition();
                            // When the region shrank, the host procedure runs first and splitter,
                            // pane and form follow; otherwise form, pane and splitter are placed
                            // first and the host last. Either way Result is the host procedure's
                            // return value.
                            if (OppositeResize()) 
                            {
                                Result = (int)WindowsAPI.CallWindowProc(OldWindowProc, hwnd, uMsg, wParam, lParam);
                                ResizeSplitter();
                                ResizeTaskPane();
                                ResizeForm();
                            }
                            else 
                            {
                                ResizeForm();
                                ResizeTaskPane();
                                ResizeSplitter();
                                Result = (int)WindowsAPI.CallWindowProc(OldWindowProc, hwnd, uMsg, wParam, lParam);
                            }
                            IntPtr p = ObdelixMarshal.NewPtr(ScreenPos);
                            try
                            {
	                            // If the next procedure does not answer msgExists with ResultTrue,
	                            // it is not another AppWindow, so the new ScreenPos is passed down
	                            // as msgWMISetPos in unmanaged memory that is freed afterwards.
	                            if ((int)WindowsAPI.CallWindowProc(OldWindowProc,hwnd,(int)SubclassMessages.msgExists, IntPtr.Zero,
                                    IntPtr.Zero) != ResultTrue)
                                    WindowsAPI.CallWindowProc(OldWindowProc,hwnd,(int)SubclassMessages.msgWMISetPos, IntPtr.Zero,
								    p);
                            }
                            finally
                            {
                                Marshal.FreeHGlobal(p);
                            }
							// Returns here so the message is not forwarded a second time at the
							// end.
							return Result;
                          }
                        break;
					case WindowsAPI.WM_THEMECHANGED:
                        owner.fTheme.Refresh();
						break;
                    default:
						// Private messages. A match returns at once; anything not matched,
						// including a request meant for another layout or item type, falls through
						// to the chain so a lower instance can answer.
						if(uMsg == (int)SubclassMessages.msgUpdateFormParam) 
						{
                            if (owner.Container != null)
                                owner.ContainerForm.UpdateParam(lParam);
						}
						else if (uMsg == (int)SubclassMessages.msgExists) 
						{
							// Lets an instance above this one detect that another AppWindow sits
							// below it.
							return ResultTrue;
						}
                        else if (uMsg == (int)SubclassMessages.msgExistsLayout)
                        {
                            // wParam carries a layout value; only the instance with that layout
                            // says yes.
                            if ((int)wParam == (int)owner.ObdelixLayout)
                                return ResultTrue;
                        }
                        else if (uMsg == (int)SubclassMessages.msgExistServiceForm)
                        {
                            // Answers only for a Client layout whose container already reports a
                            // client form.
                            if (owner.ObdelixLayout == OBDELIXWindowLayout.Client )
                                if (owner.ContainerForm != null)
                                    if (owner.ContainerForm.ExistClientLayout())
                                        return ResultTrue;
                        }
						else if(uMsg == (int)SubclassMessages.msgHideAllRegionForms) 
						{
                            // Forwarded first so every instance in the chain hides its forms, then
                            // this one hides its own.
                            Result = (int)WindowsAPI.CallWindowProc(OldWindowProc,hwnd,uMsg, wParam, lParam);
                            if (owner.ContainerForm != null)
                                owner.ContainerForm.HideAllForm();
                            return Result;
                        }
                        else if(uMsg == (int)SubclassMessages.msgGetTypeSublass) 
                        {
                            // Returned without forwarding, so instances lower in the chain never
                            // see this query.
                            return 101;
                        }
                        else if (uMsg == (int)SubclassMessages.msgAddForm) 
						{
                            ObdelixFormParam param = ObdelixMarshal.PtrToObdelixFormParam(lParam);
							// Only the instance with the same item type and layout takes the form.
							// The container is created on demand and seeded with the owner's own
							// parameters first, so the pane lists the owner plus the new form. A
							// handle equal to the owner's is not added again and the reply is 0.
							if((owner.ItemType == param.ItemType) && owner.ObdelixLayout == param.Layout) 
							{
                                if (owner.fContainerForm == null)
                                    owner.fContainerForm = new ObdelixContainer(owner);
 								owner.InitFormParamStructure();
								if(owner.fContainerForm.ListForm.Count <= 0) // add first form param
                                    owner.fContainerForm.AddForm(owner.FormParam);
								if(param.FormHandle != owner.Handle) // and new form param 
								{
									owner.fContainerForm.AddForm(param);
									owner.fContainerForm.Pane.SetItemsList();
									owner.fContainerForm.Pane.Show();
									Device = ResultTrue;
								}
								return Device; // second form pararmeter in container - from add
							}
						}
						else if(uMsg == (int)SubclassMessages.msgSetActivate) 
						{
                            ObdelixFormParam param = ObdelixMarshal.PtrToObdelixFormParam(lParam);
							if((owner.ItemType == param.ItemType) && owner.ObdelixLayout == param.Layout) 
							{
                                if (owner.fContainerForm != null) 
								{
                                    // On a miss the message falls through to the chain; on a hit
                                    // the region is set to normal and that form is extracted.
                                    int FormIndex = owner.fContainerForm.GetIndex(param);
									if(FormIndex >= 0) 
									{
										owner.FormRegion.State = ObdelixRegionState.ssNormal;
										owner.ObdelixExtract(FormIndex);
										return ResultTrue;
									}
								}
							}
						}
						else if (uMsg == (int)SubclassMessages.msgSetContainer) 
						{
							ObdelixFormParam param = new ObdelixFormParam();
							param.MainPos = new WindowsAPI.WINDOWPOS();
							param = ObdelixMarshal.PtrToObdelixFormParam(lParam);
							if((owner.ItemType == param.ItemType) && owner.ObdelixLayout == param.Layout) 
							{
								// Forms are moved into the container only when their count reaches
								// the header threshold, but the owner is marked injected and
								// adopts the sender's MainPos either way.
								if(param.Count >= owner.MinFormOnContainerWhenShowHeader)
								{
                                    if (owner.fContainerForm == null)
                                        owner.fContainerForm = new ObdelixContainer(owner);
									owner.ContainerForm.MoveList(param.List, param.Count);
									owner.fContainerForm.Pane.Show();
 								}
								owner.fInjected = true;
								Device = ResultTrue;
                           		MainPos = param.MainPos;
                                if (wParam != IntPtr.Zero)
                                {
                                    // wParam, when non-zero, points to saved region settings.
                                    ObdelixRegionParam RegionState = (ObdelixRegionParam)Marshal.PtrToStructure(wParam, typeof(ObdelixRegionParam));
                                    // With sizing disabled, the saved size replaces the user width
                                    // or height along the docked axis.
                                    if (owner.EnableSize == false)
                                    {
                                        switch (owner.ObdelixLayout)
                                        {
                                            case OBDELIXWindowLayout.Left:
                                            case OBDELIXWindowLayout.Right:
                                                {
                                                    owner.UserWidth = RegionState.Size;
                                                    break;
                                                }
                                            case OBDELIXWindowLayout.Top:
                                            case OBDELIXWindowLayout.Bottom:
                                                {
                                                    owner.UserHeight = RegionState.Size;
                                                    break;
                                                }
                                        }
                                    }
                                    owner.FormRegion.Size = RegionState.Size;
                                    // Keeps the low two bits; for example, a stored 6 becomes 2.
                                    int State = (int)(RegionState.State) & 3;
                                    owner.FormRegion.State = (ObdelixRegionState)(State);
                                }
                                owner.ShowOnTop();
								return Device; 
							}
						}
                        else if (uMsg == (int)SubclassMessages.msgDeleteForm) 
						{
                            ObdelixFormParam param = ObdelixMarshal.PtrToObdelixFormParam(lParam);
							if((owner.ItemType == param.ItemType) && owner.ObdelixLayout == param.Layout) 
							{
								if (owner.fContainerForm != null) 
								{
									// An empty or missing container lets the message fall through
									// to the chain.
									if(owner.ContainerForm.ListForm.Count > 0) 
									{
										owner.ContainerForm.DeleteForm(param);
										owner.ContainerForm.Pane.SetItemsList();
										return ResultTrue;
									}
								}
							}
						}
                        else if (uMsg == (int)SubclassMessages.msgGetAppWindowPos)
						{
							IntPtr CurrentProc = IntPtr.Zero;
							CurrentProc = WindowsAPI.GetWindowLongCheckUnicode(Handle, WindowsAPI.GWL_WNDPROC);
							// Answers only while this instance is the top procedure of Handle,
							// copying MainPos into the caller's buffer; otherwise the message goes
							// down the chain.
							if(CurrentProc == NewWindowProcPointer) 
							{
                                ObdelixMarshal.SaveToExistsPtr(this.MainPos, lParam);
								WindowsAPI.WINDOWPOS mainposition = new WindowsAPI.WINDOWPOS();
								mainposition = ObdelixMarshal.PtrToWINDOWPOS(lParam);
								return ResultTrue;
							}
						}
                        else if (uMsg == (int)SubclassMessages.msgGetRegionParam)
                        {
                            // lParam carries the layout value and wParam the buffer that receives
                            // state and size.
                            if ((int)owner.ObdelixLayout == (int)lParam)
                            {
                                if (wParam != IntPtr.Zero)
                                {
                                    ObdelixRegionParam RegionState = new ObdelixRegionParam();
                                    RegionState.State = owner.FormRegion.State;
                                    switch (owner.ObdelixLayout)
                                    {
                                        case OBDELIXWindowLayout.Left:
                                        case OBDELIXWindowLayout.Right:
                                            {
                                                RegionState.Size = owner.UserWidth;
                                                break;
                                            }
                                        case OBDELIXWindowLayout.Top:
                                        case OBDELIXWindowLayout.Bottom:
                                            {
                                                RegionState.Size = owner.UserHeight;
                                                break;
                                            }
                                    }

                                    Marshal.StructureToPtr(RegionState, wParam, false);
                                    return ResultTrue;
                                }
                            }
                        }
						else if(uMsg == (int)SubclassMessages.msgSetLatestProc) 
						{
							// A non-client instance whose next procedure is not another AppWindow
							// swaps pointers: its old procedure goes out through lParam and the
							// pointer in wParam becomes its new OldWindowProc. If the next one is
							// an AppWindow, the message is forwarded so a lower instance does the
							// swap.
							if(owner.ObdelixLayout != OBDELIXWindowLayout.Client) 
							{
								if(ResultTrue != (int)WindowsAPI.CallWindowProc(OldWindowProc, hwnd, (int)SubclassMessages.msgExists, IntPtr.Zero, IntPtr.Zero)) 
								{
									Marshal.WriteIntPtr(lParam, this.OldWindowProc);
									this.OldWindowProc = Marshal.ReadIntPtr(wParam);
									return ResultTrue;
								}
							}
							else 
							{
                                // The client instance saves both buffers, reports its own pointer
                                // through lParam, then sends msgSetNewProc so the instance whose
                                // OldWindowProc equals this pointer takes the value from the
                                // original wParam instead.
                                IntPtr OldWndProc = Marshal.ReadIntPtr(wParam);
                                IntPtr WndProc = Marshal.ReadIntPtr(lParam);
                                Marshal.WriteIntPtr(lParam, this.NewWindowProcPointer);
								IntPtr myLatest = Marshal.AllocHGlobal(IntPtr.Size);
								try 
								{
									Marshal.WriteIntPtr(myLatest, this.NewWindowProcPointer);
                                    IntPtr result = WindowsAPI.SendMessage(hwnd, (int)SubclassMessages.msgSetNewProc, myLatest, wParam);
									if((int)result != ResultTrue)
										throw new Exception("SendMessage(WM_ADXSETNEWPROC)");
									// If SendMessage throws, the catch block runs and frees this
									// buffer instead.
									Marshal.FreeHGlobal(myLatest); 
								}
								catch 
								{
									// Any failure frees the buffer, restores both caller buffers
									// and replies 0.
									Marshal.FreeHGlobal(myLatest);
									Marshal.WriteIntPtr(wParam, OldWndProc);
									Marshal.WriteIntPtr(lParam, WndProc);
									return 0;
								}
								return ResultTrue;
							}
						}
						else if (uMsg == (int)SubclassMessages.msgSetMainPos) 
						{
							WindowsAPI.WINDOWPOS mainposition = new WindowsAPI.WINDOWPOS();
							mainposition = ObdelixMarshal.PtrToWINDOWPOS(lParam);
							this.MainPos = mainposition;
							return ResultTrue;
						}
						else if (uMsg == (int)SubclassMessages.msgGetContainerForm) 
						{
							// Replies Form only when a matching container holds at least one form,
							// and Unknown otherwise.
							if(owner != null) 
							{
                                ObdelixFormParam param = ObdelixMarshal.PtrToObdelixFormParam(lParam);
								if((owner.ItemType == param.ItemType) && owner.ObdelixLayout == param.Layout) 
								{
                                    Device = (int)GetContainer.Unknown;                 
									if (owner.fContainerForm != null) 
									{
										if(owner.fContainerForm.ListForm.Count > 0) 
										{
                                            Device = (int)GetContainer.Form;										
										}
									}
									return Device;
								}
							}
						}
						else if (uMsg == (int)SubclassMessages.msgDelProc) 
						{
							// Reads the full pointer width, so the comparison holds for any
							// pointer size.
							IntPtr MyDeletedProc = Marshal.ReadIntPtr(wParam);
							// Only the instance whose next procedure is the one being removed
							// links past it to the pointer in lParam.
							if(this.OldWindowProc == MyDeletedProc) 
							{
								IntPtr MyNewProc = Marshal.ReadIntPtr(lParam);
								this.OldWindowProc = MyNewProc;
								return ResultTrue;
							}
						}
						else if (uMsg == (int)SubclassMessages.msgSetNewProc) 
						{
							IntPtr MyOldProc = Marshal.ReadIntPtr(wParam);
							// Same pointer replacement as msgDelProc, used by the msgSetLatestProc
							// client branch.
							if(this.OldWindowProc == MyOldProc) 
							{
								IntPtr MyNewProc = Marshal.ReadIntPtr(lParam);
								this.OldWindowProc = MyNewProc;
								return ResultTrue;
							}
                        }
                        break;
                }
                // Messages not consumed above, including a yes that was not given, continue down
                // the chain.
                Result = (int)WindowsAPI.CallWindowProc(OldWindowProc, hwnd, uMsg, wParam, lParam);
                return Result;
            }
            catch (Exception e)
            {
                Log.AddException(e.Message, string.Format("AppWindow.WndProc({0:x}; {1:x}; {2:x})",
                                                uMsg, (int)wParam, (int)lParam));
                return (int)WindowsAPI.DefWindowProc(hwnd, uMsg, wParam, lParam);
            }
        }
        #endregion

        #region ObdelixRefresh
        /// <summary>
        /// Reapplies the stored main rectangle to Handle, preferring the value reported by the top
        /// procedure over this instance's MainPos.
        /// </summary>
        public void ObdelixRefresh()
        {
            using (LogIndent ind = new LogIndent("ObdelixRefresh"))
                try
                {
                    int[] ItemTypeArray = { 12, 14, 16, 15, 17, 19, 1, 2, 3, 11 };
                    // Lets the refresh run with a hidden host for the item types listed, or item
                    // type 10 under either of the two named host versions.
                    bool MyTaskPane = ( (owner.fItemType == 10) 
                        && ( (owner.fHostVersion == (int)HostVersions.apOutlook) || (owner.fHostVersion == (int)HostVersions.apProject) ) ) ||
                                    (Array.IndexOf(ItemTypeArray, owner.fItemType) >= 0);
                    
                    if ((Handle != IntPtr.Zero) && (WindowsAPI.IsWindowVisible(owner.fHostHandle) || MyTaskPane))
                    {
                        WindowsAPI.WINDOWPOS getWindowPos = new WindowsAPI.WINDOWPOS();
                        IntPtr p = ObdelixMarshal.NewPtr(getWindowPos);
                        try
                        {
                            Marshal.StructureToPtr(getWindowPos, p, false);
                            // Sent through the window, so only an AppWindow currently on top can
                            // fill p and reply ResultTrue.
                            int IsSetPos = (int)WindowsAPI.SendMessage(Handle, (int)SubclassMessages.msgGetAppWindowPos, IntPtr.Zero, p);
                            if (ResultTrue == IsSetPos)
                            {
                                getWindowPos = ObdelixMarshal.PtrToWINDOWPOS(p);
							    try
							    {
                                    WindowsAPI.SetWindowPosAndRestoreStyle(Handle, WindowsAPI.HWND_TOP, getWindowPos.x, getWindowPos.y, getWindowPos.cx, getWindowPos.cy,
                                                                                WindowsAPI.SWP_NOZORDER | WindowsAPI.SWP_NOACTIVATE);
							    }
							    catch(Exception ex2) 
							    {
                                    Log.AddWarning("AppWindow.ObdelixRefresh.SetWindowPosAndRestoreStyle 1: " + ex2.Message);
								}
                            }
                            else
                            {
                                try
                                {
                                    // Falls back to this instance's own MainPos when no top
                                    // instance answered.
                                    WindowsAPI.SetWindowPosAndRestoreStyle(Handle, WindowsAPI.HWND_TOP, MainPos.x, MainPos.y, MainPos.cx, MainPos.cy,
                                                                                WindowsAPI.SWP_NOZORDER | WindowsAPI.SWP_NOACTIVATE);
                                }
                                catch (Exception ex2)
                                {
                                    Log.AddWarning("AppWindow.ObdelixRefresh.SetWindowPosAndRestoreStyle 2: " + ex2.Message);
                                }
                                
                                //may be OBDELIXBar
                                if ((int)owner.fEmulateWindow > 0)
                                {
                                    IntPtr MainPosPtr = ObdelixMarshal.NewPtr(this.MainPos);
                                    try
                                    {
                                        WindowsAPI.SendMessage(Handle, (int)SubclassMessages.msgWMISetPos, IntPtr.Zero, MainPosPtr);
                                    }
                                    finally
                                    {
                                        Marshal.FreeHGlobal(MainPosPtr);
                                    }
                                }
                            }
                            WindowsAPI.Invalidate(Handle);
                        }
                        finally
                        {
                            Marshal.FreeHGlobal(p);
                        }
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
        }

		/// <summary>
		/// True only while this instance's procedure is the one currently installed on Handle.
		/// </summary>
		public bool CurrentProcEqualMyNewProc()
		{
            return ((IntPtr)WindowsAPI.GetWindowLongCheckUnicode(Handle, WindowsAPI.GWL_WNDPROC) == NewWindowProcPointer); 
        }

        public void RestoreOldWindowProc()
        {
            Log.AddMessage(string.Format("<<< RestoreOldWindowProc[FormHandle:{0:X}][WindowHandle:{1:X}]", (int)owner.Handle, (int)this.Handle));
            // Sets OldWindowProc as the window procedure regardless of what is installed now;
            // CurrentProcEqualMyNewProc tells whether this instance is on top.
            WindowsAPI.SetWindowLong2CheckUnicode(Handle, WindowsAPI.GWL_WNDPROC, (uint)OldWindowProc);
        }

        public void SetNewWindowProc()
        {
            Log.AddMessage(string.Format(">>> SetNewWindowProc[FormHandle:{0:X}][WindowHandle:{1:X}]", (int)owner.Handle, (int)this.Handle));
            // OldWindowProc is not touched here, so SetCurrentProcToOldWindowProc must run first
            // to record the procedure being replaced.
            WindowsAPI.SetWindowProcCheckUnicode(Handle, WindowsAPI.GWL_WNDPROC, NewWindowProc);
            NewWindowProcPointer = WindowsAPI.GetWindowLongCheckUnicode(Handle, WindowsAPI.GWL_WNDPROC);
            Log.AddMessage(string.Format(">>> NewWindowProcPointer = {0:X}", (int)NewWindowProcPointer));
        }

        public void SetCurrentProcToOldWindowProc()
        {
            Log.AddMessage(string.Format("> > SetCurrentProcToOldWindowProc[FormHandle:{0:X}][WindowHandle:{1:X}]", (int)owner.Handle, (int)this.Handle));
            this.OldWindowProc = WindowsAPI.GetWindowLongCheckUnicode(Handle, WindowsAPI.GWL_WNDPROC);
            Log.AddMessage(string.Format("> > SetCurrentProcToOldWindowProc = {0:X}", (int)OldWindowProc));
        }
        #endregion

        #region Properties
        internal IntPtr Handle
        {
            get { return handle; }
            set 
            { 
                handle = value;
                // WindowUnicode is refreshed on every assignment to the window's character-set
                // state.
                WindowUnicode = WindowsAPI.IsWindowUnicode(handle);
            }
        }
        internal IntPtr Parent
        {
            get{return fParent;}
            set{fParent = value;}
        }
        #endregion

        #region Fields
        private IntPtr handle = IntPtr.Zero;
        /// <summary>
        /// Next procedure in the chain; rewritten by msgSetLatestProc, msgDelProc and
        /// msgSetNewProc.
        /// </summary>
        internal IntPtr OldWindowProc = IntPtr.Zero;
        internal WindowsAPI.WindowsProc NewWindowProc;
        internal IntPtr fParent = IntPtr.Zero;
        /// <summary>
        /// Host rectangle last requested or supplied by another instance; ObdelixRefresh reapplies
        /// it.
        /// </summary>
        internal WindowsAPI.WINDOWPOS MainPos = new WindowsAPI.WINDOWPOS();
        internal WindowsAPI.WINDOWPOS ScreenPos = new WindowsAPI.WINDOWPOS();
        /// <summary>
        /// ScreenPos before the latest recalculation; OppositeResize compares the two.
        /// </summary>
        internal WindowsAPI.WINDOWPOS OldScreenPos = new WindowsAPI.WINDOWPOS();

        internal OBDELIXForm owner = null;
        /// <summary>
        /// Zero until SetAddress or SetNewWindowProc reads the installed pointer back.
        /// </summary>
        internal IntPtr NewWindowProcPointer = IntPtr.Zero;
        public bool GettingAddress = false;
        public bool WindowUnicode = true;
        #endregion
    }
}
