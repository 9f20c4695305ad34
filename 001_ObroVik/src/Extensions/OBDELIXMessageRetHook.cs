using System;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal class for work with hook
	/// </summary>
	internal class OBDELIXMessageRetHook
	{
		/// <summary>
		/// The delegate is kept in a field so it is not garbage-collected while native code still
		/// calls it.
		/// </summary>
		protected WindowsAPI.HookProc CallbackDelegate = null;
		protected IntPtr HookHandle = IntPtr.Zero;
		protected WindowsAPI.CWPRETSTRUCT msg = new WindowsAPI.CWPRETSTRUCT();
		protected WindowsAPI.WINDOWPOS wpos = new WindowsAPI.WINDOWPOS();

		/// <summary>
		/// constructor for OBDELIXMessageRetHook class
		/// </summary>
		public OBDELIXMessageRetHook()
		{
			this.CallbackDelegate= new WindowsAPI.HookProc(CallbackFunction);
			// Hooks window procedure returns on the calling thread only.
			this.HookHandle = WindowsAPI.SetWindowsHookEx(WindowsAPI.HookType.WH_CALLWNDPROCRET , this.CallbackDelegate , IntPtr.Zero , (int) WindowsAPI.GetCurrentThreadId());
		}

		/// <summary>
		/// constructor for OBDELIXMessageRetHook class
		/// </summary>
		/// <param name="HandleWindowOfThread">Handle to the window to be connected to the trapped thread</param>
		public OBDELIXMessageRetHook(IntPtr HandleWindowOfThread)
		{
			// Hooks the thread that owns the given window and ignores the process id.
			int HandleThread = (int) WindowsAPI.GetWindowThreadProcessId(HandleWindowOfThread,  out  uint tempInt);
			this.CallbackDelegate= new WindowsAPI.HookProc(CallbackFunction);
			this.HookHandle = WindowsAPI.SetWindowsHookEx(WindowsAPI.HookType.WH_CALLWNDPROCRET , this.CallbackDelegate , IntPtr.Zero , HandleThread);
		}

		/// <summary>
		/// destructor for OBDELIXMessageRetHook object
		/// </summary>
		public void Dispose()
		{
			// The handle is not cleared, so a second Dispose calls unhook again.
			if(HookHandle != IntPtr.Zero)
				WindowsAPI.UnhookWindowsHookEx(this.HookHandle);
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
			// Always passes the message on, so other hooks in the chain still run.
			return WindowsAPI.CallNextHookEx(this.HookHandle ,code,wParam,lParam);
		}
	}
}
