/*
 * Hooks the thread owning the host window and forwards destroy, close, show and one further
 * message to registered IProcessHookEvent objects. It also keeps the parent ADXOLHook's
 * ActiveFormHandle in step with focus. Watch objects join through AddWatchObjects and are dropped
 * once they set StopWatch while handling an event. An exception is logged and the message is then
 * not passed on.
 */
using System;
using System.Collections;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal class for work with hook
	/// </summary>
    internal class ADXOLMessageHook : OBDELIXMessageHook
	{
        private ADXOLHook fParent;

		/// <summary>
		/// Null is ignored; the lock is taken on the added object, not on the list.
		/// </summary>
		public void AddWatchObjects(IProcessHookEvent watchObject)
		{
			if(watchObject != null)
				lock(watchObject)
					watchObjects.Add(watchObject);
		}
		
        private ArrayList watchObjects = null;

        protected IntPtr HostHandle = IntPtr.Zero;

        private WindowsAPI.CWPSTRUCT msg = new WindowsAPI.CWPSTRUCT();

        public ADXOLMessageHook(IntPtr ObdelixHostHandle, ADXOLHook parent)
        {
            watchObjects = new ArrayList();
            HostHandle = ObdelixHostHandle;
			fParent = parent;
        }

        protected override int CallbackFunction(int code , IntPtr wParam , IntPtr lParam)
		{
			try
			{
				IntPtr parentWindow = IntPtr.Zero;
				if(code == 0)//HC_ACTION
				{
					msg = (WindowsAPI.CWPSTRUCT) System.Runtime.InteropServices.Marshal.PtrToStructure(lParam , typeof(WindowsAPI.CWPSTRUCT));
					switch (msg.message)
					{
						case 2: // WM_DESTROY
						case 16: // WM_CLOSE
						case 24: //WM_SHOWWINDOW
						case 130: // receives already destroyed window
							{
								// A watch object whose WindowHandle is Zero receives the message
								// for every window; others receive it only for their own window.
								for (int i = 0; i < watchObjects.Count; i++)
								{
									if (((IProcessHookEvent)watchObjects[i]).WindowHandle == (IntPtr) msg.hWnd ||
										((IProcessHookEvent)watchObjects[i]).WindowHandle == IntPtr.Zero)
									{
										((IProcessHookEvent)watchObjects[i]).ProcessHookEvent(msg.message, (IntPtr)msg.wParam,(IntPtr)msg.lParam);

										if (((IProcessHookEvent)watchObjects[i]).StopWatch)
										{
											// Removal shifts later items down one place, so i is
											// stepped back to visit the item that moved into slot
											// i.
											watchObjects.Remove(watchObjects[i]);
											i--;
										}
									}
								}

							}
							break;
						case 7: // WM_SETFOCUS
						{
								if (!Utils.IsObdelixFormHandle((IntPtr) msg.hWnd, ref parentWindow))
									fParent.ActiveFormHandle = IntPtr.Zero;
								else
									fParent.ActiveFormHandle = parentWindow;
							}
							break;
						case 8: // WM_KILLFOCUS
						{
							if (!Utils.IsObdelixFormHandle((IntPtr) msg.wParam, ref parentWindow))
								fParent.ActiveFormHandle = IntPtr.Zero;
							else
								fParent.ActiveFormHandle = parentWindow;
							}
							break;

					}
				}
				return WindowsAPI.CallNextHookEx((int)HookHandle ,code,wParam,lParam);
			}
			catch (Exception E)
			{
				Log.AddWarning("ADXOLMessageHook.CallbackFunction");
				Log.AddException(E.Message, string.Format("ADXOLMessageHook.CallbackFunction code = {0}, wParam = {1},  lParam = {2} \n{3}" ,
					code, wParam, lParam, E.StackTrace));
				// Returns 0 without calling the next hook, so later hooks miss this message.
				return 0;
			}
		}
	}
}
