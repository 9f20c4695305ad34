using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace ObroVik.Extensions
{
	#region Log

	/// <summary>
	/// The framework's trace: one line per entry, indented by the nesting of LogIndent blocks,
	/// appended to ObroVik.log in the user's temporary folder.
	/// </summary>
	internal static class Log
	{
		private static readonly object lockObject = new object();
		private static int indent = 0;

		internal static string FileName = Path.Combine(Path.GetTempPath(), "ObroVik.log");

		internal static void AddMessage(string message)
		{
			Write("", message);
		}

		internal static void AddWarning(string message)
		{
			Write("WARNING ", message);
		}

		internal static void AddException(string message, string details)
		{
			Write("ERROR ", message + Environment.NewLine + details);
		}

		internal static void AddSystemInfo(string message)
		{
			Write("INFO ", message);
		}

		internal static void AddIndent()
		{
			Interlocked.Increment(ref indent);
		}

		internal static void RemoveIndent()
		{
			if (Interlocked.Decrement(ref indent) < 0)
				Interlocked.Exchange(ref indent, 0);
		}

		private static void Write(string kind, string message)
		{
			lock (lockObject)
			{
				try
				{
					File.AppendAllText(FileName, string.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}{4}{5}",
						DateTime.Now, Thread.CurrentThread.ManagedThreadId, new string(' ', indent * 2), kind, message, Environment.NewLine));
				}
				catch (IOException)
				{
					// A log file held by another process loses the entry; the add-in goes on.
				}
			}
		}
	}

	/// <summary>
	/// Logs the start of a block and indents the entries written inside it.
	/// </summary>
	internal class LogIndent : IDisposable
	{
		private readonly string name;
		private readonly bool logEnd;

		internal LogIndent(string name) : this(name, false)
		{
		}

		/// <param name="logEnd">Also log the end of the block.</param>
		internal LogIndent(string name, bool logEnd)
		{
			this.name = name;
			this.logEnd = logEnd;
			Log.AddMessage(name);
			Log.AddIndent();
		}

		public void Dispose()
		{
			Log.RemoveIndent();
			if (logEnd)
				Log.AddMessage("end " + name);
		}
	}

	#endregion

	#region Globals and Utils

	internal static class Globals
	{
		/// <summary>Class names, ProgIDs and versions compare without regard to case.</summary>
		internal static bool CompareOBDELIXStrings(string a, string b)
		{
			return string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
		}

		internal static int IndexOfOBDELIXString(string text, string value)
		{
			return text.IndexOf(value, StringComparison.OrdinalIgnoreCase);
		}

		internal static string ProductVersionAndPackage()
		{
			AssemblyName name = typeof(Globals).Assembly.GetName();
			return string.Format("{0} {1} ({2})", name.Name, name.Version, IntPtr.Size == 4 ? "x86" : "x64");
		}
	}

	internal static class Utils
	{
		internal const string ObdelixWMIEmulateWindowCaption = "ObdelixWMIEmulateWindow";

		internal static string GetThemeResourceBitmapFileName()
		{
			return "ObroVik.XL.Resources.OBDELIXThemeBitmap.bmp";
		}

		internal static string GetWindowClassName(IntPtr hwnd)
		{
			return WindowsAPI.GetClassName(hwnd);
		}

		/// <summary>
		/// True when hwnd is an OBDELIXForm or lies inside one; formHandle then receives the
		/// form's handle. Forms of every add-in answer the same private command.
		/// </summary>
		internal static bool IsObdelixFormHandle(IntPtr hwnd, ref IntPtr formHandle)
		{
			for (IntPtr w = hwnd; w != IntPtr.Zero; w = WindowsAPI.GetParent(w))
			{
				if ((int)WindowsAPI.SendMessage(w, (int)SubclassMessages.msgObdelixCommand, (IntPtr)ObdelixCommand.obdelixIsForm, IntPtr.Zero) == 77)
				{
					formHandle = w;
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// The window a form of the given item type docks to. Excel's main window (XLMAIN) is
		/// looked for among the children of parent that belong to this process, the sheet area
		/// (XLDESK) among the children of the main window. Other item types have none here.
		/// </summary>
		internal static IntPtr GetAppWindowHandle(int hostVersion, ObdelixItemType itemType, IntPtr parent)
		{
			switch (itemType)
			{
				case ObdelixItemType.XLMain:
					int processId = Process.GetCurrentProcess().Id;
					IntPtr w = IntPtr.Zero;
					while ((w = WindowsAPI.FindWindowEx(parent, w, "XLMAIN", null)) != IntPtr.Zero)
					{
						uint windowProcess;
						WindowsAPI.GetWindowThreadProcessId(w, out windowProcess);
						if (windowProcess == processId)
							return w;
					}
					return IntPtr.Zero;
				case ObdelixItemType.XLSheet:
					return WindowsAPI.FindWindowEx(parent, IntPtr.Zero, "XLDESK", null);
				default:
					return IntPtr.Zero;
			}
		}

		/// <summary>
		/// Excel's sheet area has a sunken client edge; a pane beside it keeps clear of that edge.
		/// </summary>
		internal static int GetOffset(ObdelixItemType itemType)
		{
			return itemType == ObdelixItemType.XLSheet ? SystemInformation.Border3DSize.Height : 0;
		}
	}

	#endregion

	#region ObdelixMarshal

	/// <summary>
	/// Copies the docking structures to and from the unmanaged memory the private messages carry.
	/// </summary>
	internal static class ObdelixMarshal
	{
		internal static WindowsAPI.WINDOWPOS PtrToWINDOWPOS(IntPtr ptr)
		{
			return (WindowsAPI.WINDOWPOS)Marshal.PtrToStructure(ptr, typeof(WindowsAPI.WINDOWPOS));
		}

		internal static ObdelixFormParam PtrToObdelixFormParam(IntPtr ptr)
		{
			return (ObdelixFormParam)Marshal.PtrToStructure(ptr, typeof(ObdelixFormParam));
		}

		internal static ObdelixFormParam[] PtrToObdelixFormParamArray(IntPtr ptr, int count)
		{
			int size = Marshal.SizeOf(typeof(ObdelixFormParam));
			ObdelixFormParam[] result = new ObdelixFormParam[count];
			for (int i = 0; i < count; i++)
				result[i] = PtrToObdelixFormParam(new IntPtr(ptr.ToInt64() + (long)i * size));
			return result;
		}

		internal static void SaveToExistsPtr(ObdelixFormParam param, IntPtr ptr)
		{
			Marshal.StructureToPtr(param, ptr, false);
		}

		internal static void SaveToExistsPtr(WindowsAPI.WINDOWPOS pos, IntPtr ptr)
		{
			Marshal.StructureToPtr(pos, ptr, false);
		}

		/// <summary>Allocated with AllocHGlobal; the caller frees it with FreeHGlobal.</summary>
		internal static IntPtr NewPtr(WindowsAPI.WINDOWPOS pos)
		{
			IntPtr ptr = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(WindowsAPI.WINDOWPOS)));
			Marshal.StructureToPtr(pos, ptr, false);
			return ptr;
		}

		/// <summary>Allocated with AllocHGlobal; the caller frees it with FreeHGlobal.</summary>
		internal static IntPtr NewPtr(ObdelixFormParam param)
		{
			IntPtr ptr = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(ObdelixFormParam)));
			Marshal.StructureToPtr(param, ptr, false);
			return ptr;
		}

		/// <summary>Allocated with AllocHGlobal; the caller frees it with FreeHGlobal.</summary>
		internal static IntPtr NewPtr(ObdelixFormParam[] list)
		{
			int size = Marshal.SizeOf(typeof(ObdelixFormParam));
			IntPtr ptr = Marshal.AllocHGlobal(Math.Max(1, list.Length) * size);
			for (int i = 0; i < list.Length; i++)
				Marshal.StructureToPtr(list[i], new IntPtr(ptr.ToInt64() + (long)i * size), false);
			return ptr;
		}
	}

	#endregion

	#region Exception handling

	/// <summary>
	/// Catches the exceptions thrown in the add-in's window event handlers, which would otherwise
	/// end in the default error dialog of Windows Forms. One instance serves the whole add-in.
	/// </summary>
	internal class ExceptionManager : IDisposable
	{
		internal static ExceptionManager Instance { get; set; }

		protected ExceptionManager()
		{
			Application.ThreadException += OnThreadException;
		}

		private void OnThreadException(object sender, ThreadExceptionEventArgs e)
		{
			HandleException(e.Exception);
		}

		protected virtual void HandleException(Exception e)
		{
			OBDELIXExceptionManager.DoError(e, this, "Application.ThreadException");
		}

		public virtual void Dispose()
		{
			Application.ThreadException -= OnThreadException;
		}
	}

	/// <summary>
	/// What happens to an error no OBDELIXError handler has marked as handled.
	/// </summary>
	internal static class OBDELIXExceptionManager
	{
		internal static void DoError(Exception e, object sender, string whereHappened)
		{
			Log.AddException(e.Message, string.Format("{0} ({1}): {2}", whereHappened,
				sender == null ? "" : sender.GetType().Name, e));
		}
	}

	internal static class WatchEngine
	{
		internal static readonly object LockObject = new object();
	}

	#endregion
}
