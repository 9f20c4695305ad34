/*
 * Declares, in one static class, the user32, gdi32, kernel32 and uxtheme functions, structures and
 * constants the docking code calls, plus a few typed enums for the splitter code. Most members are
 * bare declarations. The small managed wrappers add one rule each: pick the ANSI or Unicode entry
 * point to match the window, put a window's style back after a move, or fill a buffer or size
 * field before the call. No state is kept between calls; a caller that installs a hook or window
 * procedure must keep its delegate alive itself.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Text;

namespace ObroVik.Extensions
{
	/// <summary>
	/// The Win32 functions, constants, structures and delegates the docking code uses, declared
	/// against user32, kernel32, gdi32 and uxtheme. The structures and the int handles follow the
	/// 32-bit layout the hooks read, so the code runs in 32-bit Office processes.
	/// </summary>
	internal static class WindowsAPI
	{
		#region Delegates
		/// <summary>
		/// Callback handed to SetWindowsHookEx; the delegate object must stay referenced while the
		/// hook is installed, or the garbage collector frees the thunk that unmanaged code still
		/// calls.
		/// </summary>
		internal delegate int HookProc(int code, IntPtr wParam, IntPtr lParam);
		/// <summary>
		/// Window procedure installed through SetWindowProcCheckUnicode; like HookProc, the
		/// delegate must outlive the subclassing.
		/// </summary>
		internal delegate int WindowsProc(IntPtr hwnd, int uMsg, IntPtr wParam, IntPtr lParam);
		#endregion

		#region Enums
		internal enum HookType
		{
			/// <summary>
			/// Runs before the target window procedure sees the message; lParam then points to a
			/// CWPSTRUCT.
			/// </summary>
			WH_CALLWNDPROC = 4,
			/// <summary>
			/// Runs after the window procedure returned; lParam then points to a CWPRETSTRUCT,
			/// which also carries the result.
			/// </summary>
			WH_CALLWNDPROCRET = 12
		}

		internal enum SHOWWINDOW
		{
			SW_HIDE = 0,
			/// <summary>
			/// Shows the window without taking activation from the window that has it.
			/// </summary>
			SW_SHOWNOACTIVATE = 4,
			SW_SHOW = 5
		}

		/// <summary>
		/// The fonts of NONCLIENTMETRICS, in the order the structure holds them.
		/// </summary>
		internal enum NCFont
		{
			ncCaptionFont,
			ncSmCaptionFont,
			/// <summary>
			/// GetSystemFont also returns the menu font for any value not matched by its other
			/// cases.
			/// </summary>
			ncMenuFont,
			ncStatusFont,
			ncMessageFont
		}
		#endregion

		#region Structures
		[StructLayout(LayoutKind.Sequential)]
		internal struct RECT
		{
			/// <summary>
			/// Right and Bottom are exclusive, so width is Right - Left: [10, 20, 110, 70] is 100
			/// by 50 pixels.
			/// </summary>
			public int Left;
			public int Top;
			public int Right;
			public int Bottom;

			public override string ToString()
			{
				return string.Format("[{0}, {1}, {2}, {3}]", Left, Top, Right, Bottom);
			}
		}

		[StructLayout(LayoutKind.Sequential)]
		internal struct POINT
		{
			public int x;
			public int y;
		}

		/// <summary>
		/// Layout of the structure WM_WINDOWPOSCHANGING and WM_WINDOWPOSCHANGED point to; cx and cy
		/// are the size, flags holds SWP_ bits.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal struct WINDOWPOS
		{
			public IntPtr hwnd;
			public IntPtr hwndInsertAfter;
			public int x;
			public int y;
			public int cx;
			public int cy;
			public int flags;
		}

		/// <summary>
		/// Field order is the reverse of the SendMessage argument order, because Win32 lays the
		/// structure out that way.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal struct CWPSTRUCT
		{
			public int lParam;
			public int wParam;
			public int message;
			public int hWnd;
		}

		/// <summary>
		/// lResult comes first and holds what the window procedure returned for the message.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal struct CWPRETSTRUCT
		{
			public int lResult;
			public int lParam;
			public int wParam;
			public int message;
			public int hWnd;
		}

		/// <summary>
		/// lParam of WM_NCCALCSIZE when wParam is nonzero; rect0 holds the proposed window
		/// rectangle on entry and the client rectangle on return, lppos points to a WINDOWPOS.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal struct NCCalcSizePARAM
		{
			public RECT rect0;
			public RECT rect1;
			public RECT rect2;
			public IntPtr lppos;
		}

		/// <summary>
		/// dwOSVersionInfoSize must be set to the marshalled size before GetVersionEx, the same
		/// pattern GetSystemFont follows with cbSize.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
		internal struct OSVERSIONINFO
		{
			public int dwOSVersionInfoSize;
			public int dwMajorVersion;
			public int dwMinorVersion;
			public int dwBuildNumber;
			public int dwPlatformId;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
			public string szCSDVersion;
		}

		/// <summary>
		/// A negative lfHeight is the character height in logical units; lfFaceName holds up to 31
		/// characters plus its terminator.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
		internal struct LOGFONT
		{
			public int lfHeight;
			public int lfWidth;
			public int lfEscapement;
			public int lfOrientation;
			public int lfWeight;
			public byte lfItalic;
			public byte lfUnderline;
			public byte lfStrikeOut;
			public byte lfCharSet;
			public byte lfOutPrecision;
			public byte lfClipPrecision;
			public byte lfQuality;
			public byte lfPitchAndFamily;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 32)]
			public string lfFaceName;
		}

		/// <summary>
		/// cbSize tells SystemParametersInfo how many bytes this layout has, so the call fills
		/// exactly these fields.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
		private struct NONCLIENTMETRICS
		{
			public int cbSize;
			public int iBorderWidth;
			public int iScrollWidth;
			public int iScrollHeight;
			public int iCaptionWidth;
			public int iCaptionHeight;
			public LOGFONT lfCaptionFont;
			public int iSmCaptionWidth;
			public int iSmCaptionHeight;
			public LOGFONT lfSmCaptionFont;
			public int iMenuWidth;
			public int iMenuHeight;
			public LOGFONT lfMenuFont;
			public LOGFONT lfStatusFont;
			public LOGFONT lfMessageFont;
		}
		#endregion

		#region Constants
		/// <summary>
		/// GWL_WNDPROC addresses the window procedure slot used for subclassing; GWL_STYLE the
		/// style bits SetWindowPosAndRestoreStyle compares.
		/// </summary>
		internal const int GWL_WNDPROC = -4;
		internal const int GWL_STYLE = -16;

		internal const int WS_CHILD = 0x40000000;
		internal const int WS_VISIBLE = 0x10000000;
		internal const int WS_CLIPSIBLINGS = 0x04000000;

		/// <summary>
		/// Flags combine with OR: SWP_NOSIZE | SWP_NOZORDER | SWP_NOACTIVATE is 0x0015, a pure
		/// move.
		/// </summary>
		internal const int SWP_NOSIZE = 0x0001;
		internal const int SWP_NOMOVE = 0x0002;
		internal const int SWP_NOZORDER = 0x0004;
		internal const int SWP_NOACTIVATE = 0x0010;
		internal const int SWP_DRAWFRAME = 0x0020;

		internal const int WM_DESTROY = 0x0002;
		internal const int WM_PAINT = 0x000F;
		internal const int WM_CLOSE = 0x0010;
		internal const int WM_ERASEBKGND = 0x0014;
		internal const int WM_SHOWWINDOW = 0x0018;
		internal const int WM_WINDOWPOSCHANGING = 0x0046;
		internal const int WM_PARENTNOTIFY = 0x0210;
		internal const int WM_THEMECHANGED = 0x031A;

		/// <summary>
		/// Index for GetDeviceCaps giving vertical dots per inch, for example 96 at the default
		/// setting.
		/// </summary>
		internal const int LOGPIXELSY = 90;
		/// <summary>
		/// Raster operation that XORs the brush with the screen, so drawing the same pattern twice
		/// restores the pixels.
		/// </summary>
		internal const int PATINVERT = 0x005A0049;

		private const int SPI_GETNONCLIENTMETRICS = 0x0029;

		/// <summary>
		/// As hWndInsertAfter, puts the window on top of the Z order; ignored when SWP_NOZORDER is
		/// set.
		/// </summary>
		internal static readonly IntPtr HWND_TOP = IntPtr.Zero;
		#endregion

		#region user32: hooks
		/// <summary>
		/// SetLastError lets Marshal.GetLastWin32Error report why a zero handle came back.
		/// </summary>
		[DllImport("user32.dll", SetLastError = true)]
		internal static extern IntPtr SetWindowsHookEx(HookType idHook, HookProc lpfn, IntPtr hMod, int dwThreadId);

		[DllImport("user32.dll")]
		internal static extern bool UnhookWindowsHookEx(IntPtr hhk);

		[DllImport("user32.dll")]
		internal static extern int CallNextHookEx(IntPtr hhk, int nCode, IntPtr wParam, IntPtr lParam);

		/// <summary>
		/// Same entry point as the IntPtr overload, for callers that store the hook handle as an
		/// int.
		/// </summary>
		[DllImport("user32.dll")]
		internal static extern int CallNextHookEx(int hhk, int nCode, IntPtr wParam, IntPtr lParam);

		/// <summary>
		/// Returns the id of the thread that created the window; comparing it with
		/// GetCurrentThreadId tells whether the window belongs to the calling thread.
		/// </summary>
		[DllImport("user32.dll")]
		internal static extern uint GetWindowThreadProcessId(IntPtr hWnd, out uint lpdwProcessId);

		[DllImport("kernel32.dll")]
		internal static extern uint GetCurrentThreadId();
		#endregion

		#region user32: messages and window procedures
		/// <summary>
		/// Waits until the target window procedure returns; PostMessage below only queues the
		/// message and returns at once.
		/// </summary>
		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		internal static extern IntPtr SendMessage(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);

		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		internal static extern bool PostMessage(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);

		/// <summary>
		/// Forwards a message to the procedure saved from the GWL_WNDPROC slot; needed because that
		/// value may be a thunk rather than a callable address.
		/// </summary>
		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		internal static extern IntPtr CallWindowProc(IntPtr lpPrevWndFunc, IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);

		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		internal static extern IntPtr DefWindowProc(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);

		[DllImport("user32.dll")]
		internal static extern bool IsWindowUnicode(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "GetWindowLongW")]
		private static extern IntPtr GetWindowLongW(IntPtr hWnd, int nIndex);

		[DllImport("user32.dll", EntryPoint = "GetWindowLongA")]
		private static extern IntPtr GetWindowLongA(IntPtr hWnd, int nIndex);

		[DllImport("user32.dll", EntryPoint = "SetWindowLongW")]
		private static extern int SetWindowLongW(IntPtr hWnd, int nIndex, uint dwNewLong);

		[DllImport("user32.dll", EntryPoint = "SetWindowLongA")]
		private static extern int SetWindowLongA(IntPtr hWnd, int nIndex, uint dwNewLong);

		/// <summary>
		/// Same Win32 entry as SetWindowLongW, but the delegate is marshalled into a function
		/// pointer; the result is the previous procedure.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "SetWindowLongW")]
		private static extern int SetWindowProcW(IntPtr hWnd, int nIndex, WindowsProc dwNewLong);

		[DllImport("user32.dll", EntryPoint = "SetWindowLongA")]
		private static extern int SetWindowProcA(IntPtr hWnd, int nIndex, WindowsProc dwNewLong);

		/// <summary>
		/// Resolved by CharSet.Auto, with no IsWindowUnicode check.
		/// </summary>
		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		internal static extern int SetWindowLong(IntPtr hWnd, int nIndex, int dwNewLong);

		/// <summary>
		/// A window procedure is read and written with the A or W function that matches the
		/// window, or Windows wraps it in a translating thunk.
		/// </summary>
		internal static IntPtr GetWindowLongCheckUnicode(IntPtr hWnd, int nIndex)
		{
			return IsWindowUnicode(hWnd) ? GetWindowLongW(hWnd, nIndex) : GetWindowLongA(hWnd, nIndex);
		}

		internal static int SetWindowLong2CheckUnicode(IntPtr hWnd, int nIndex, uint dwNewLong)
		{
			// Returns the previous value, or 0 when the call fails.
			return IsWindowUnicode(hWnd) ? SetWindowLongW(hWnd, nIndex, dwNewLong) : SetWindowLongA(hWnd, nIndex, dwNewLong);
		}

		internal static int SetWindowProcCheckUnicode(IntPtr hWnd, int nIndex, WindowsProc newProc)
		{
			// The returned previous procedure is what a caller keeps for CallWindowProc and for
			// putting the original procedure back.
			return IsWindowUnicode(hWnd) ? SetWindowProcW(hWnd, nIndex, newProc) : SetWindowProcA(hWnd, nIndex, newProc);
		}
		#endregion

		#region user32: windows
		[DllImport("user32.dll")]
		internal static extern bool IsWindow(IntPtr hWnd);

		[DllImport("user32.dll")]
		internal static extern bool IsWindowVisible(IntPtr hWnd);

		[DllImport("user32.dll")]
		internal static extern IntPtr GetDesktopWindow();

		[DllImport("user32.dll")]
		internal static extern IntPtr GetParent(IntPtr hWnd);

		[DllImport("user32.dll")]
		internal static extern IntPtr SetParent(IntPtr hWndChild, IntPtr hWndNewParent);

		[DllImport("user32.dll")]
		internal static extern IntPtr SetFocus(IntPtr hWnd);

		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		internal static extern IntPtr FindWindowEx(IntPtr hwndParent, IntPtr hwndChildAfter, string lpszClass, string lpszWindow);

		/// <summary>
		/// Returns the number of characters copied, 0 on failure.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "GetClassName", CharSet = CharSet.Auto)]
		private static extern int GetClassNameAPI(IntPtr hWnd, StringBuilder lpClassName, int nMaxCount);

		/// <summary>
		/// Returns the window class name, or an empty string for no window.
		/// </summary>
		internal static string GetClassName(IntPtr hWnd)
		{
			// 256 is the longest class name Windows allows; on failure nothing is written, so the
			// builder stays empty.
			StringBuilder sb = new StringBuilder(256);
			GetClassNameAPI(hWnd, sb, sb.Capacity);
			return sb.ToString();
		}

		[DllImport("user32.dll")]
		internal static extern bool GetWindowRect(IntPtr hWnd, out RECT lpRect);

		[DllImport("user32.dll")]
		internal static extern bool GetClientRect(IntPtr hWnd, out RECT lpRect);

		[DllImport("user32.dll")]
		internal static extern bool OffsetRect(ref RECT lprc, int dx, int dy);

		/// <summary>
		/// cPoints is 2 for a RECT, read as two POINTs; IntPtr.Zero as either handle means screen
		/// coordinates.
		/// </summary>
		[DllImport("user32.dll")]
		internal static extern int MapWindowPoints(IntPtr hWndFrom, IntPtr hWndTo, ref RECT lpPoints, int cPoints);

		internal static Rectangle GetNetRect(RECT rect)
		{
			// RECT [0, 0, 200, 100] becomes a Rectangle at 0,0 of size 200 by 100.
			return Rectangle.FromLTRB(rect.Left, rect.Top, rect.Right, rect.Bottom);
		}

		[DllImport("user32.dll")]
		internal static extern bool ShowWindow(IntPtr hWnd, SHOWWINDOW nCmdShow);

		/// <summary>
		/// Takes the command as a plain int and returns without waiting for the window's thread.
		/// </summary>
		[DllImport("user32.dll")]
		internal static extern bool ShowWindowAsync(IntPtr hWnd, int nCmdShow);

		[DllImport("user32.dll")]
		private static extern bool SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int X, int Y, int cx, int cy, int uFlags);

		/// <summary>
		/// SetWindowPos, after which the window style is put back if moving the window changed
		/// it (a hidden child shown by the move, a frame redrawn).
		/// </summary>
		internal static bool SetWindowPosAndRestoreStyle(IntPtr hWnd, IntPtr hWndInsertAfter, int X, int Y, int cx, int cy, int uFlags)
		{
			// The style must be read before the move, since SetWindowPos can change it.
			IntPtr style = GetWindowLongCheckUnicode(hWnd, GWL_STYLE);
			bool result = SetWindowPos(hWnd, hWndInsertAfter, X, Y, cx, cy, uFlags);
			// Only the low 32 bits of the saved style are written back; the value returned is
			// still SetWindowPos's own result.
			if (GetWindowLongCheckUnicode(hWnd, GWL_STYLE) != style)
				SetWindowLong2CheckUnicode(hWnd, GWL_STYLE, (uint)style.ToInt64());
			return result;
		}

		/// <summary>
		/// Only one window can be locked at a time; passing IntPtr.Zero unlocks it.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "LockWindowUpdate")]
		internal static extern bool APILockWindowUpdate(IntPtr hWndLock);

		[DllImport("user32.dll")]
		private static extern bool InvalidateRect(IntPtr hWnd, IntPtr lpRect, bool bErase);

		internal static bool Invalidate(IntPtr hWnd)
		{
			// A null rectangle invalidates the whole client area; true makes Windows erase the
			// background before WM_PAINT.
			return InvalidateRect(hWnd, IntPtr.Zero, true);
		}

		[DllImport("user32.dll")]
		internal static extern bool TrackPopupMenuEx(HandleRef hmenu, int fuFlags, int x, int y, HandleRef hwnd, IntPtr lptpm);

		/// <summary>
		/// The high bit is set, so the short is negative, while the key is down; the low bit is its
		/// toggle state.
		/// </summary>
		[DllImport("user32.dll")]
		internal static extern short GetKeyState(int nVirtKey);

		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		private static extern bool SystemParametersInfo(int uiAction, int uiParam, ref NONCLIENTMETRICS pvParam, int fWinIni);

		/// <summary>
		/// One of the non-client fonts of the current Windows settings.
		/// </summary>
		internal static LOGFONT GetSystemFont(NCFont font)
		{
			NONCLIENTMETRICS metrics = new NONCLIENTMETRICS();
			// cbSize has to be filled in before the call.
			metrics.cbSize = Marshal.SizeOf(metrics);
			// A failure throws instead of handing back a zeroed LOGFONT.
			if (!SystemParametersInfo(SPI_GETNONCLIENTMETRICS, metrics.cbSize, ref metrics, 0))
				throw new System.ComponentModel.Win32Exception();
			switch (font)
			{
				case NCFont.ncCaptionFont: return metrics.lfCaptionFont;
				case NCFont.ncSmCaptionFont: return metrics.lfSmCaptionFont;
				case NCFont.ncStatusFont: return metrics.lfStatusFont;
				case NCFont.ncMessageFont: return metrics.lfMessageFont;
				default: return metrics.lfMenuFont;
			}
		}
		#endregion

		#region gdi32 / user32: drawing
		[DllImport("user32.dll")]
		internal static extern IntPtr GetDC(IntPtr hWnd);

		[DllImport("user32.dll")]
		internal static extern IntPtr GetWindowDC(IntPtr hWnd);

		[DllImport("user32.dll")]
		internal static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

		[DllImport("gdi32.dll")]
		internal static extern int GetDeviceCaps(IntPtr hdc, int nIndex);

		[DllImport("gdi32.dll")]
		internal static extern IntPtr GetStockObject(int fnObject);

		[DllImport("gdi32.dll")]
		internal static extern IntPtr SelectObject(IntPtr hdc, IntPtr hgdiobj);

		[DllImport("gdi32.dll")]
		internal static extern bool DeleteObject(IntPtr hObject);

		[DllImport("gdi32.dll")]
		internal static extern IntPtr CreatePen(int fnPenStyle, int nWidth, uint crColor);

		/// <summary>
		/// A COLORREF: red in the low byte, then green and blue.
		/// </summary>
		internal static uint ColorToRGB(byte r, byte g, byte b)
		{
			// (255, 128, 0) becomes 0x000080FF.
			return (uint)(r | (g << 8) | (b << 16));
		}

		/// <summary>
		/// Outlines with the current pen and fills with the current brush.
		/// </summary>
		[DllImport("gdi32.dll", EntryPoint = "Rectangle")]
		internal static extern bool RectangleCE(IntPtr hdc, int nLeftRect, int nTopRect, int nRightRect, int nBottomRect);

		/// <summary>
		/// The out point receives the previous current position.
		/// </summary>
		[DllImport("gdi32.dll")]
		internal static extern bool MoveToEx(IntPtr hdc, int X, int Y, out POINT lpPoint);

		[DllImport("gdi32.dll")]
		internal static extern bool LineTo(IntPtr hdc, int nXEnd, int nYEnd);

		[DllImport("user32.dll")]
		internal static extern bool DrawEdge(IntPtr hdc, ref RECT qrc, uint edge, uint grfFlags);

		[DllImport("gdi32.dll")]
		internal static extern bool PatBlt(IntPtr hdc, int nXLeft, int nYLeft, int nWidth, int nHeight, int dwRop);
		#endregion

		#region uxtheme / kernel32: themes and version
		/// <summary>
		/// Returns 0 when no theme data exists for the class list; a handle it returns is freed
		/// with CloseThemeData.
		/// </summary>
		[DllImport("uxtheme.dll", CharSet = CharSet.Unicode)]
		internal static extern int OpenThemeData(int hwnd, string pszClassList);

		[DllImport("uxtheme.dll")]
		internal static extern int CloseThemeData(IntPtr hTheme);

		/// <summary>
		/// IsAppThemed also checks that this application may use themes; IsThemeActive only whether
		/// the user has a theme on.
		/// </summary>
		[DllImport("uxtheme.dll")]
		internal static extern bool IsAppThemed();

		[DllImport("uxtheme.dll")]
		internal static extern bool IsThemeActive();

		/// <summary>
		/// Fills the theme file, colour scheme and size names; a return of 0 is S_OK.
		/// </summary>
		[DllImport("uxtheme.dll", CharSet = CharSet.Unicode)]
		internal static extern int GetCurrentThemeName(StringBuilder pszThemeFileName, int dwMaxNameChars,
			StringBuilder pszColorBuff, int cchMaxColorChars, StringBuilder pszSizeBuff, int cchMaxSizeChars);

		[DllImport("kernel32.dll", CharSet = CharSet.Auto)]
		internal static extern bool GetVersionEx(ref OSVERSIONINFO osvi);
		#endregion
	}

	#region Win32 enums used by the splitters

	/// <summary>
	/// Typed copies of message numbers, matching the WindowsAPI constants where both exist;
	/// WM_MOUSELEAVE arrives only after a TrackMouseEvent request.
	/// </summary>
	internal enum WindowMessages
	{
		WM_PAINT = 0x000F,
		WM_ERASEBKGND = 0x0014,
		WM_SETCURSOR = 0x0020,
		WM_WINDOWPOSCHANGED = 0x0047,
		WM_NCCALCSIZE = 0x0083,
		WM_MOUSEMOVE = 0x0200,
		WM_LBUTTONDOWN = 0x0201,
		WM_LBUTTONUP = 0x0202,
		WM_LBUTTONDBLCLK = 0x0203,
		WM_MOUSELEAVE = 0x02A3
	}

	[Flags]
	internal enum SetWindowPosFlags
	{
		SWP_NOSIZE = 0x0001,
		SWP_NOMOVE = 0x0002,
		SWP_NOZORDER = 0x0004,
		SWP_NOACTIVATE = 0x0010
	}

	[Flags]
	internal enum MouseKeyFlags
	{
		/// <summary>
		/// Set in wParam of mouse messages while the left button is down, so wParam &amp; 1 in
		/// WM_MOUSEMOVE tells a drag from a hover.
		/// </summary>
		MK_LBUTTON = 0x0001
	}

	[Flags]
	internal enum WindowStyles : uint
	{
		WS_CHILD = 0x40000000
	}

	#endregion
}
