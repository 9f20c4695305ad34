/*
 * Watches window messages on the thread that owns the host window, which the base class hooks with
 * WH_CALLWNDPROC, and copies what it sees into the parent ADXOEHook. Activation of the two listed
 * window classes records the handle in LoseFocusHandle. Focus changes set ActiveFormHandle. Show,
 * create and position messages update AuditWindowList unless HookAlreadyExists is set, and one
 * further message sets MenuActive. Every call, handled or not, ends by passing the message on to
 * the next hook.
 */
using System;

namespace ObroVik.Extensions
{
    internal class ADXOEMessageHook : OBDELIXMessageHook
	{
        private ADXOEHook fParent;
        protected ADXOEHook Parent
        {
			get {return fParent;}			
		}

        protected WindowsAPI.CWPSTRUCT msg = new WindowsAPI.CWPSTRUCT();

        public ADXOEMessageHook(IntPtr ObdelixHostHandle, ADXOEHook parent) : base(ObdelixHostHandle)
        {
			fParent = parent;
        }

        protected override int CallbackFunction(int code , IntPtr wParam , IntPtr lParam)
		{
			IntPtr parentWindow = IntPtr.Zero;
			if(code == 0)//HC_ACTION
			{
				// lParam points to a CWPSTRUCT that is copied here; msg is overwritten on each
				// call, so it only ever holds the latest message.
				msg = (WindowsAPI.CWPSTRUCT) System.Runtime.InteropServices.Marshal.PtrToStructure(lParam , typeof(WindowsAPI.CWPSTRUCT));
				switch (msg.message)
				{
					case 6: // WM_ACTIVATE
						// The low word is the activation state and the high word the minimized
						// flag: wParam 1 gives usFlags 1 and minimize 0, so the window is
						// recorded, while 0 or 0x00010001 skips it.
						int usFlags = msg.wParam & 0xFFFF;
						int minimize = (int) msg.wParam >> 16;
						if (usFlags != 0 && minimize == 0)
						{
							string className = WindowsAPI.GetClassName((IntPtr) msg.hWnd);
							if (className == "Outlook Express Browser Class" || className == "ATH_Note") 
							{
								fParent.LoseFocusHandle = (IntPtr) msg.hWnd;
							}
						}
						break;
					case 7: // WM_SETFOCUS
						// For WM_SETFOCUS hWnd is the window gaining focus; when it belongs to an
						// add-in form, the form handle written into parentWindow becomes active,
						// and any other window clears ActiveFormHandle.
						if (!Utils.IsObdelixFormHandle((IntPtr) msg.hWnd, ref parentWindow))
							fParent.ActiveFormHandle = IntPtr.Zero;
						else
							fParent.ActiveFormHandle = parentWindow;
						break;
					case 8: // WM_KILLFOCUS
						// For WM_KILLFOCUS wParam holds the window receiving focus, so the active
						// form follows focus to its new owner.
						if (!Utils.IsObdelixFormHandle((IntPtr) msg.wParam, ref parentWindow))
							fParent.ActiveFormHandle = IntPtr.Zero;
						else
							fParent.ActiveFormHandle = parentWindow;
						break;
					case 24: // WM_SHOWWINDOW
						if(!fParent.HookAlreadyExists)
						{
							// Only wParam 1 counts as shown; any other value is treated as hidden.
							bool tb_visible = msg.wParam==1;
							fParent.AuditWindowList.UpdateVisible((IntPtr)msg.hWnd,tb_visible);
						}
						break;
					case 1097:
						if (WindowsAPI.GetClassName((IntPtr)msg.hWnd) == "ToolbarWindow32")
						{
							fParent.MenuActive = msg.wParam == 1;
						}
						break;
					case 1: // WM_CREATE
						if(!fParent.HookAlreadyExists)
						{
							fParent.AuditWindowList.UpdateHandle((IntPtr) msg.hWnd);
						}						
						break;
					case 70: // WM_WINDOWPOSCHANGING
						if (Utils.GetWindowClassName((IntPtr) msg.hWnd) == "Outlook Express Message List")
						{
							//get new reading pane visibility
							WindowsAPI.WINDOWPOS wpos = (WindowsAPI.WINDOWPOS) System.Runtime.InteropServices.Marshal.PtrToStructure((IntPtr) msg.lParam , typeof(WindowsAPI.WINDOWPOS));
							WindowsAPI.RECT mainWindowRect;
							WindowsAPI.GetWindowRect(WindowsAPI.GetParent((IntPtr) msg.hWnd), out mainWindowRect);
							// The preview pane counts as visible when the list leaves at least 10
							// pixels of the parent in either direction: a 600-pixel-tall parent
							// with a new list height of 400 leaves 200, so visible; a list filling
							// the parent leaves under 10 both ways, so hidden.
							bool bVisible = mainWindowRect.Bottom - mainWindowRect.Top - wpos.cy >= 10 || mainWindowRect.Right - mainWindowRect.Left - wpos.cx >= 10;
							
							//get reading pane handle from the list, change the visibility if is on the list
							IntPtr formHandle = IntPtr.Zero;
							// The visibility is applied only when a preview pane is already in the
							// list, signalled by a non-zero handle.
							formHandle = fParent.AuditWindowList.GetHandleOfItem(ObdelixItemType.OePreviewPane);
							if (formHandle != IntPtr.Zero)
								fParent.AuditWindowList.UpdateVisible(formHandle, bVisible);
						}
						break;
				}
			}
			return WindowsAPI.CallNextHookEx(this.HookHandle ,code,wParam,lParam);
		}
	}
}
