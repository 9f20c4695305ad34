/*
 * Hooks the thread that creates it through the base class's parameterless constructor and keeps
 * the parent ADXOEHook's ActiveFormHandle in step with focus changes. Every message, whatever its
 * type, is then passed on to the next hook.
 */
using System;

namespace ObroVik.Extensions
{
    internal class ADXOEMessageHookInCurrentThread : OBDELIXMessageHook
	{
        private ADXOEHook fParent;
        protected ADXOEHook Parent
        {
			get {return fParent;}			
		}

        protected WindowsAPI.CWPSTRUCT msg = new WindowsAPI.CWPSTRUCT();

        /// <summary>
        /// No base constructor is named, so the hook is installed on the calling thread.
        /// </summary>
        public ADXOEMessageHookInCurrentThread(IntPtr ObdelixHostHandle, ADXOEHook parent)
        {
			fParent = parent;
        }

        protected override int CallbackFunction(int code , IntPtr wParam , IntPtr lParam)
		{
			IntPtr parentWindow = IntPtr.Zero;
			if(code == 0)//HC_ACTION
			{
				msg = (WindowsAPI.CWPSTRUCT) System.Runtime.InteropServices.Marshal.PtrToStructure(lParam , typeof(WindowsAPI.CWPSTRUCT));
				switch (msg.message)
				{
					case 7: // WM_SETFOCUS
						if (!Utils.IsObdelixFormHandle((IntPtr) msg.hWnd, ref parentWindow))
							fParent.ActiveFormHandle = IntPtr.Zero;
						else
							fParent.ActiveFormHandle = parentWindow;
						break;
					case 8: // WM_KILLFOCUS
						// wParam here is the window receiving focus, so ActiveFormHandle moves to
						// the form that owns it or is cleared.
						if (!Utils.IsObdelixFormHandle((IntPtr) msg.wParam, ref parentWindow))
							fParent.ActiveFormHandle = IntPtr.Zero;
						else
							fParent.ActiveFormHandle = parentWindow;
						break;
				}
			}
			return WindowsAPI.CallNextHookEx(this.HookHandle ,code,wParam, lParam);
		}
	}
}
