using System;
using System.Collections;
using System.Windows.Forms;

namespace ObroVik.Extensions
{
	/// <summary>
	/// An object the Outlook hook tells about messages of one window (or of all windows when
	/// WindowHandle is zero) until StopWatch becomes true.
	/// </summary>
	internal interface IProcessHookEvent
	{
		IntPtr WindowHandle { get; }
		void ProcessHookEvent(int msg, IntPtr wParam, IntPtr lParam);
		bool StopWatch { get; }
	}

	/// <summary>
	/// A hook in a host's thread that tracks which OBDELIX form has the focus (through the
	/// ActiveFormHandle of OBDELIXCustomHook); disposing it removes the hook.
	/// </summary>
	internal abstract class ObdelixThreadHook : OBDELIXCustomHook, IDisposable
	{
		protected OBDELIXMessageHook MessageHook;

		public virtual void Dispose()
		{
			if (MessageHook != null)
			{
				MessageHook.Dispose();
				MessageHook = null;
			}
			ActiveFormHandle = IntPtr.Zero;
		}
	}

	#region Excel

	/// <summary>
	/// Watches the messages of Excel's thread: which OBDELIX form has the focus, whether a menu
	/// is open, and when a cell enters and leaves edit mode.
	/// </summary>
	internal class ADXXLHook : ObdelixThreadHook
	{
		private readonly int hostVersion;

		internal event ObdelixXLCellEventHandler BeforeCellEdit;
		internal event ObdelixXLCellEventHandler AfterCellEdit;

		internal ADXXLHook(int excelVersion, IntPtr hostHandle)
		{
			hostVersion = excelVersion;
			MessageHook = new ADXXLMessageHook(hostHandle, this);
		}

		/// <summary>The Excel version (OBDELIXHostVersion).</summary>
		internal int HostVersion
		{
			get { return hostVersion; }
		}

		/// <summary>True while a menu of Excel 2000-2003 or the 2007 ribbon has the keyboard.</summary>
		internal bool MenuActive { get; set; }

		internal void DoBeforeCellEdit()
		{
			ObdelixXLCellEventHandler handler = BeforeCellEdit;
			if (handler != null) handler();
		}

		internal void DoAfterCellEdit()
		{
			ObdelixXLCellEventHandler handler = AfterCellEdit;
			if (handler != null) handler();
		}
	}

	#endregion

	#region Outlook

	/// <summary>
	/// Watches the messages of Outlook's thread: the focused OBDELIX form, and the windows that
	/// watch objects follow until they are closed.
	/// </summary>
	internal class ADXOLHook : ObdelixThreadHook
	{
		internal ADXOLHook(IntPtr hostHandle)
		{
			MessageHook = new ADXOLMessageHook(hostHandle, this);
		}

		internal void AddWatchObject(IProcessHookEvent watchObject)
		{
			((ADXOLMessageHook)MessageHook).AddWatchObjects(watchObject);
		}
	}

	#endregion

	#region Word

	/// <summary>
	/// Keeps a hook in Word's thread so the hook chain stays in place while forms are docked.
	/// </summary>
	internal class ADXWDHook : ObdelixThreadHook
	{
		internal ADXWDHook()
		{
			MessageHook = new ADXWDMessageHook(this);
		}
	}

	#endregion

	#region Outlook Express

	/// <summary>
	/// Watches Outlook Express: the focused form, the active browser or note window, the
	/// toolbar menu, and the windows docking targets are created in.
	/// </summary>
	internal class ADXOEHook : ObdelixThreadHook
	{
		/// <summary>Threads that already have a hook; a second hook on one of them does not
		/// record window changes again.</summary>
		private static readonly ArrayList hookedThreads = new ArrayList();

		private readonly ObdelixAuditWindowList auditWindowList = new ObdelixAuditWindowList();
		private readonly int threadId;
		private readonly bool hookAlreadyExists;
		private ADXOEMessageHookInCurrentThread currentThreadHook;

		internal ADXOEHook(IntPtr hostHandle)
		{
			uint processId;
			threadId = (int)WindowsAPI.GetWindowThreadProcessId(hostHandle, out processId);
			lock (hookedThreads)
			{
				hookAlreadyExists = hookedThreads.Contains(threadId);
				hookedThreads.Add(threadId);
			}
			MessageHook = new ADXOEMessageHook(hostHandle, this);
			// Forms created on another thread than the host's get their focus changes from a
			// second hook on that thread.
			if (threadId != (int)WindowsAPI.GetCurrentThreadId())
				currentThreadHook = new ADXOEMessageHookInCurrentThread(hostHandle, this);
		}

		internal bool HookAlreadyExists
		{
			get { return hookAlreadyExists; }
		}

		/// <summary>The browser or note window that was activated last.</summary>
		internal IntPtr LoseFocusHandle { get; set; }

		internal bool MenuActive { get; set; }

		internal ObdelixAuditWindowList AuditWindowList
		{
			get { return auditWindowList; }
		}

		public override void Dispose()
		{
			if (currentThreadHook != null) currentThreadHook.Dispose();
			currentThreadHook = null;
			lock (hookedThreads)
				hookedThreads.Remove(threadId);
			base.Dispose();
		}
	}

	/// <summary>
	/// The windows of Outlook Express that forms dock to, found by their class when they are
	/// created, with their last known visibility.
	/// </summary>
	internal class ObdelixAuditWindowList
	{
		private class Entry
		{
			public IntPtr Handle;
			public ObdelixItemType ItemType;
			public bool Visible;
		}

		/// <summary>Window classes and the item types docked to them.</summary>
		private static readonly Hashtable itemClasses = new Hashtable(StringComparer.OrdinalIgnoreCase)
		{
			{ "Outlook Express Preview Pane", ObdelixItemType.OePreviewPane }
		};

		private readonly ArrayList entries = new ArrayList();

		internal void UpdateHandle(IntPtr hwnd)
		{
			object itemType = itemClasses[WindowsAPI.GetClassName(hwnd)];
			if (itemType == null) return;
			lock (entries)
			{
				Entry entry = Find((ObdelixItemType)itemType);
				if (entry == null)
				{
					entry = new Entry();
					entry.ItemType = (ObdelixItemType)itemType;
					entries.Add(entry);
				}
				entry.Handle = hwnd;
				entry.Visible = WindowsAPI.IsWindowVisible(hwnd);
			}
		}

		internal void UpdateVisible(IntPtr hwnd, bool visible)
		{
			lock (entries)
			{
				foreach (Entry entry in entries)
					if (entry.Handle == hwnd)
						entry.Visible = visible;
			}
		}

		internal IntPtr GetHandleOfItem(ObdelixItemType itemType)
		{
			lock (entries)
			{
				Entry entry = Find(itemType);
				return entry == null ? IntPtr.Zero : entry.Handle;
			}
		}

		private Entry Find(ObdelixItemType itemType)
		{
			foreach (Entry entry in entries)
				if (entry.ItemType == itemType)
					return entry;
			return null;
		}
	}

	#endregion

	#region Receiver window

	/// <summary>
	/// A message the receiver window handles for its creator.
	/// </summary>
	internal abstract class ReceiverCustomMessage
	{
		protected ReceiverCustomMessage(IntPtr receiverHandle, int message)
		{
			ReceiverHandle = receiverHandle;
			Message = message;
		}

		internal IntPtr ReceiverHandle { get; private set; }
		internal int Message { get; private set; }

		internal abstract void Process(ref Message m);
	}

	/// <summary>
	/// A hidden window the docked forms post their notifications to (for example a click on the
	/// close button of a region header); each message goes to the handler added for it.
	/// </summary>
	internal class ADXXReceiverWindow : Control
	{
		private readonly ArrayList customMessages = new ArrayList();

		internal ADXXReceiverWindow(string caption) : base(caption)
		{
			Visible = false;
			CreateHandle();
		}

		internal void AddReceiverCustomMessage(ReceiverCustomMessage message)
		{
			customMessages.Add(message);
		}

		protected override void WndProc(ref Message m)
		{
			foreach (ReceiverCustomMessage message in customMessages)
			{
				if (message.Message == m.Msg && message.ReceiverHandle == m.HWnd)
				{
					try
					{
						message.Process(ref m);
					}
					catch (Exception e)
					{
						Log.AddException(e.Message, "ADXXReceiverWindow.WndProc " + e.StackTrace);
					}
					return;
				}
			}
			base.WndProc(ref m);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				customMessages.Clear();
			base.Dispose(disposing);
		}
	}

	#endregion
}
