using System;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal class for work with hook
	/// </summary>
	internal class OBDELIXMessageHook
	{
		
		/// <summary>
		/// The delegate is kept in a field so the native hook does not call into a collected
		/// delegate.
		/// </summary>
		protected WindowsAPI.HookProc CallbackDelegate = null;
		protected IntPtr HookHandle = IntPtr.Zero;

		/// <summary>
		/// constructor for OBDELIXMessageHook class
		/// </summary>
		public OBDELIXMessageHook()
		{
			this.CallbackDelegate= new WindowsAPI.HookProc(CallbackFunction);
			// Hooks messages before they are handled, on the current thread only.
			this.HookHandle = WindowsAPI.SetWindowsHookEx(WindowsAPI.HookType.WH_CALLWNDPROC , this.CallbackDelegate , IntPtr.Zero , (int) WindowsAPI.GetCurrentThreadId());
		}

		/// <summary>
		/// constructor for OBDELIXMessageHook class
		/// </summary>
		/// <param name="HandleWindowOfThread">Handle to the window to be connected to the trapped thread</param>
		public OBDELIXMessageHook(IntPtr HandleWindowOfThread)
		{
			// Subclasses that use this constructor hook the host window's thread instead of the
			// caller's.
			int HandleThread = (int) WindowsAPI.GetWindowThreadProcessId(HandleWindowOfThread, out uint tempInt);
			this.CallbackDelegate= new WindowsAPI.HookProc(CallbackFunction);
			this.HookHandle = WindowsAPI.SetWindowsHookEx(WindowsAPI.HookType.WH_CALLWNDPROC , this.CallbackDelegate , IntPtr.Zero , HandleThread);
		}


		/// <summary>
		/// destructor for OBDELIXMessageHook object
		/// </summary>
		public void Dispose()
		{
			if(this.HookHandle != IntPtr.Zero )
			{
				WindowsAPI.UnhookWindowsHookEx(this.HookHandle);
			}
		}

		/// <summary>
		/// internal callback function
		/// </summary>
		/// <param name="code">Hook code.</param>
		/// <param name="wParam">The first message parameter.</param>
		/// <param name="lParam">The second message parameter.</param>
		/// <returns></returns>

		protected virtual int CallbackFunction(int code , IntPtr wParam , IntPtr lParam)
		{
			// Subclasses must also end by calling the next hook, or messages stop reaching later
			// hooks.
			return WindowsAPI.CallNextHookEx(this.HookHandle ,code,wParam,lParam);
		}
	}
}
