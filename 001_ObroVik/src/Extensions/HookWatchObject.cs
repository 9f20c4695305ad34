/*
 * Provides objects for the message hooks' watch lists. ControlHandleHookWatchObject carries a host
 * handle, a window handle and a StopWatch flag. Subclasses override ProcessHookEvent to react to
 * the messages a hook forwards to them.
 */
using System;

namespace ObroVik.Extensions
{
	internal class HookWatchObject : IDisposable
	{
		public HookWatchObject()
		{
		}

        public virtual void Dispose()
        {
            // Suppresses finalization and logs the runtime type name; an override that does not
            // call this skips both.
            GC.SuppressFinalize(this);
            
            Log.AddMessage(GetType().Name + ".dispose");
        }
    }

    internal class ControlHandleHookWatchObject : HookWatchObject, IProcessHookEvent
    {
        private bool _stopWatch = false;
        private IntPtr _hostHandle = IntPtr.Zero;
        private IntPtr _windowHandle = IntPtr.Zero;

        public ControlHandleHookWatchObject(IntPtr hostHandle, IntPtr windowHandle)
        {
            _hostHandle = hostHandle;
            _windowHandle = windowHandle;
        }

        public IntPtr HostHandle
        {
            get { return _hostHandle; }
        }

        public IntPtr WindowHandle
        {
            get { return _windowHandle; }
        }

        public virtual void ProcessHookEvent(int Message, IntPtr wParam, IntPtr lParam)
        {
        }

        /// <summary>
        /// When set to true during ProcessHookEvent, ADXOLMessageHook drops the object from its
        /// list right after that event.
        /// </summary>
        public bool StopWatch
        {
            get { return _stopWatch; }
            set { _stopWatch = value; }
        }

        /// <summary>
        /// Clears both handles. WindowHandle then reads Zero, which ADXOLMessageHook treats as
        /// matching every window.
        /// </summary>
        public override void Dispose()
        {
            _hostHandle = IntPtr.Zero;
            _windowHandle = IntPtr.Zero;
        }
    }
}
