/*
 * Watches messages on the thread that owns the host window and feeds the parent ADXXLHook.
 * MenuActive tracks menu use from system-command, menu-select and capture messages for the
 * 2000–2003 host versions and from ribbon focus changes for 2007. ActiveFormHandle follows focus,
 * and focus moves between the cell editor classes trigger DoBeforeCellEdit and DoAfterCellEdit.
 * The fields carry state between calls: the last focused window, the form to notify when the main
 * window is reactivated, and the window to refocus after leaving the ribbon. After an error is
 * logged, the message is not passed on.
 */
using System;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal class for work with hook
	/// </summary>
    internal class ADXXLMessageHook : OBDELIXMessageHook
	{
        private ADXXLHook fParent;

        protected IntPtr HostHandle = IntPtr.Zero;
        /// <summary>
        /// Form saved when the main window deactivates; when the main window is reactivated it is
        /// sent command 44 and reset to Zero.
        /// </summary>
        protected IntPtr ActiveControl = IntPtr.Zero;
		/// <summary>
		/// Window that last received focus; read when the main window deactivates.
		/// </summary>
		protected IntPtr ActiveFocus = IntPtr.Zero;
        protected IntPtr FormHandle = IntPtr.Zero;
		/// <summary>
		/// Window that held focus before the ribbon took it, restored when the ribbon gives focus
		/// up.
		/// </summary>
		protected IntPtr LastFocus = IntPtr.Zero;

        private WindowsAPI.CWPSTRUCT msg = new WindowsAPI.CWPSTRUCT();

        public ADXXLMessageHook(IntPtr ObdelixHostHandle, ADXXLHook parent)
        {
            HostHandle = ObdelixHostHandle;
			fParent = parent;
        }

        protected override int CallbackFunction(int code , IntPtr wParam , IntPtr lParam)
		{
			try
			{
				IntPtr parentWindow = IntPtr.Zero;
				if (code == 0)//HC_ACTION
				{
					msg =
						(WindowsAPI.CWPSTRUCT)
							System.Runtime.InteropServices.Marshal.PtrToStructure(lParam, typeof (WindowsAPI.CWPSTRUCT));
					switch (msg.message)
					{
						case 0x112: // WM_SYSCOMMAND
							if (fParent.HostVersion == OBDELIXHostVersion.v2000 ||
							    fParent.HostVersion == OBDELIXHostVersion.v2002 ||
							    fParent.HostVersion == OBDELIXHostVersion.v2003)
							{
								// By pressing Alt and 't' (for Tools) then 'u' to open the UserForm
								if (msg.wParam == 0xF100)
									fParent.MenuActive = true;
							}
							break;
						case 0x121: // WM_MENUSELECT
							if (fParent.HostVersion == OBDELIXHostVersion.v2000 ||
							    fParent.HostVersion == OBDELIXHostVersion.v2002 ||
							    fParent.HostVersion == OBDELIXHostVersion.v2003)
							{
								// Only the first qualifying select sets the flag; it stays set
								// until the capture-change case clears it.
								if (!fParent.MenuActive)
									if (WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "XLMAIN" && msg.wParam == 2)
										// second menu item
										fParent.MenuActive = true;
							}
							break;
						case 533: // WM_CAPTURECHANGED
							if (fParent.HostVersion == OBDELIXHostVersion.v2000 ||
							    fParent.HostVersion == OBDELIXHostVersion.v2002 ||
							    fParent.HostVersion == OBDELIXHostVersion.v2003)
							{
								if (fParent.MenuActive)
									if (WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "MsoCommandBar" && msg.lParam == 0)
									{
										fParent.MenuActive = false;
									}
							}
							break;
						case 7: // WM_SETFOCUS
							{
								// Stored first, so a later deactivation of the main window can
								// find which form held focus.
								ActiveFocus = (IntPtr) msg.hWnd;
								if (!Utils.IsObdelixFormHandle(ActiveFocus, ref parentWindow))
									fParent.ActiveFormHandle = IntPtr.Zero;
								else
									fParent.ActiveFormHandle = parentWindow;

								//incell
								if (WindowsAPI.GetClassName((IntPtr) msg.wParam) == "EXCEL7" &&
								    WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "EXCEL6")
								{
									// Fires when focus moves from an EXCEL7 window, which wParam
									// names as losing focus, to an EXCEL6 window.
									fParent.DoBeforeCellEdit();
								}
							}
							break;
						case 8: // WM_KILLFOCUS
							if (fParent.HostVersion == OBDELIXHostVersion.v2007)
							{
								// Focus leaving a ribbon window whose parent is NUIPane ends menu
								// use; if the saved window belongs to an add-in form, focus is put
								// back there.
								if (WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "NetUIHWND")
								{
									var netParent = WindowsAPI.GetClassName(WindowsAPI.GetParent((IntPtr) msg.hWnd));
									if (netParent == "NUIPane")
									{
										fParent.MenuActive = false;
										if (Utils.IsObdelixFormHandle(LastFocus, ref parentWindow))
											WindowsAPI.SetFocus(LastFocus);
									}
								}
								else
								{
									// Focus moving into the ribbon starts menu use and remembers
									// the window it left.
									if (WindowsAPI.GetClassName((IntPtr) msg.wParam) == "NetUIHWND")
									{
										var netParent =
											WindowsAPI.GetClassName(WindowsAPI.GetParent((IntPtr) msg.wParam));
										if (netParent == "NUIPane")
										{
											fParent.MenuActive = true;
											LastFocus = (IntPtr) msg.hWnd;
										}
									}
								}
							}

							// Runs for every host version: the form owning the window gaining
							// focus becomes active, and focus passing from EXCEL6 to EXCEL7 ends
							// the cell edit.
							if (!Utils.IsObdelixFormHandle((IntPtr) msg.wParam, ref parentWindow))
								fParent.ActiveFormHandle = IntPtr.Zero;
							else
								fParent.ActiveFormHandle = parentWindow;
							//incell
							if (WindowsAPI.GetClassName((IntPtr) msg.wParam) == "EXCEL7" &&
							    WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "EXCEL6")
								fParent.DoAfterCellEdit();
							break;
						case 6:
							{
								if (WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "XLMAIN")
								{
									// Activation without minimizing posts command 44 once to any
									// saved form; otherwise the focused form is saved. Example:
									// wParam 0 saves the form, then a later wParam 1 posts to it
									// and clears it.
									int usFlags = msg.wParam & 0xFFFF;
									int minimize = msg.wParam >> 16;
									if (usFlags != 0 && minimize == 0)
									{
										if (ActiveControl != IntPtr.Zero)
										{
											// Posted rather than sent, so the form handles it
											// after this hook returns.
											WindowsAPI.PostMessage(ActiveControl,
												(int) SubclassMessages.msgObdelixCommand, (IntPtr) 44, IntPtr.Zero);
											ActiveControl = IntPtr.Zero;
										}
									}
									else
									{
										// IsObdelixFormHandle writes into the FormHandle field,
										// which is then copied.
										if (Utils.IsObdelixFormHandle(ActiveFocus, ref FormHandle))
											ActiveControl = FormHandle;
									}
								}
							}
							break;
						case 528:
							// The cast keeps only the low 16 bits of wParam.
							short screenshotCmd = (short) msg.wParam;
							if (screenshotCmd == 513 || screenshotCmd == 516 || screenshotCmd == 519)
							{
								// == WM_LBUTTONDOWN [513], == WM_RBUTTONDOWN [516], == WM_MBUTTONDOWN [519]
								if (WindowsAPI.GetClassName((IntPtr) msg.hWnd) == "XLDESK")
								{
									// Clicks on the XLDESK window give keyboard focus back to the
									// host window.
									WindowsAPI.SetFocus(HostHandle);
								}
							}
							break;
					}
				}
				return WindowsAPI.CallNextHookEx((int) HookHandle, code, wParam, lParam);
			}
			catch (Exception E)
			{
				Log.AddWarning("ADXXLMessageHook.CallbackFunction");
				Log.AddException(
					E.Message,
					string.Format(
						"ADXXLMessageHook.CallbackFunction code = {0}, wParam = {1},  lParam = {2} \n{3}",
						code, wParam, lParam, E.StackTrace));
				// Returns 0 without calling the next hook, after the error has been logged.
				return 0;
			}
		}
	}
}
