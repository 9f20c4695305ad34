/*
 * Hooks the calling thread through the base parameterless constructor and only passes each message
 * on to the next hook. An exception from that call is logged and 0 is returned instead.
 */
using System;

namespace ObroVik.Extensions
{

	/// <summary>
	/// Internal class for work with hook
	/// </summary>
    internal class ADXWDMessageHook : OBDELIXMessageHook
	{
        private ADXWDHook fParent;

        public ADXWDMessageHook(ADXWDHook parent)
        {
			fParent = parent;
        }

        protected override int CallbackFunction(int code , IntPtr wParam , IntPtr lParam)
		{
			try
			{
				return WindowsAPI.CallNextHookEx((int)HookHandle ,code,wParam,lParam);
			}
			catch (Exception E)
			{
				Log.AddWarning("ADXWDMessageHook.CallbackFunction");
				Log.AddException(E.Message, string.Format("ADXWDMessageHook.CallbackFunction code = {0}, wParam = {1},  lParam = {2} \n{3}" ,
					code, wParam, lParam, E.StackTrace));
				return 0;
			}
		}
	}
}
