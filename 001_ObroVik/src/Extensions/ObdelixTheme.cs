/*
 * Keeps the colour scheme, font and DPI scale for custom-drawn windows and bars. It also supplies
 * GDI+ and Win32 helpers that paint frames, grip dots and gradient backgrounds in those colours. A
 * host calls Initialize, which records the host version and handle, works out the DPI ratio and
 * then calls ObdelixRefresh. ObdelixRefresh picks a ThemeColorIndex from the Office theme object
 * (host version 12) or from the current Windows visual style. Each assignment to ThemeIndex copies
 * the matching colours into the shared fWndColor and fBtnColor sets, which the draw methods read,
 * and a WM_THEMECHANGED message repeats the refresh.
 */
namespace ObroVik.Extensions
{
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Text;
using System.Resources;
using System.Reflection;
using System.IO;
using System.Runtime.InteropServices;

/// <summary>
/// Derives from Control so it has a window handle for WndProc and GetDC; the constructor hides it
/// and gives it zero size.
/// </summary>
internal class ObdelixTheme : System.Windows.Forms.Control
{
	/// <summary>
	/// Baseline DPI; GetDPIratio divides the measured PixelsPerInch by it, so 96 gives a ratio of
	/// exactly 1.
	/// </summary>
	internal const int PixelsPerInchNormal = 96;
	
	/// <summary>
	/// Loaded from an embedded resource on the first read of OBDELIXThemeBitmap and kept until
	/// Dispose.
	/// </summary>
	private Bitmap fOBDELIXThemeBitmap = null;
	/// <summary>
	/// Copy of the theme bitmap with white made transparent, built on the first read of
	/// OBDELIXThemeBitmapT.
	/// </summary>
	private Bitmap fOBDELIXThemeBitmapT = null;

	internal int fAppVersion = 0;   // == Application.Version
	/// <summary>
	/// Host window handle stored by Initialize; it is still zero while the constructor runs.
	/// </summary>
	protected IntPtr fHostHandle = IntPtr.Zero;
	protected int fItemType = 0;

	// File and Color properties 
	private bool fThemeActive = false;
	/// <summary>
	/// Set from IsAppThemed in the constructor; while false, ObdelixRefresh keeps Classic colours
	/// outside the Office path.
	/// </summary>
	private bool fThemesAvailable = false;
	private string fThemeFileName;
	private string fColorBuf;

	/// <summary>
	/// Theme data handle from OpenThemeData held as an int; zero means none was opened, and Dispose
	/// closes it only when non-zero.
	/// </summary>
	private int fTheme = 0;

	// Current screen dpi to scale Size and Location of the Form-like CommandBar controls
	private double fDPIratio = 1;

	// Current THEME properties
	private ThemeColorIndex fThemeIndex = ThemeColorIndex.Unknown;

	/// <summary>
	/// True only when Initialize receives host version 12; it selects the Office 2007 branch in
	/// ObdelixRefresh.
	/// </summary>
	private bool fOfficeThemeAvailable = false;

	/// <summary>
	/// Shared window colours (border, background, shadow) that InitThemeColor overwrites and that
	/// DrawFrameAPI and DrawBackGround read.
	/// </summary>
	protected WindowColor fWndColor = new WindowColor();
	/// <summary>
	/// Shared button and pane gradient colours that InitThemeColor fills for the chosen theme.
	/// </summary>
	protected ButtonColor fBtnColor = new ButtonColor();

	protected OfficeColors OfficeColor = new OfficeColors();

	// Office Interface
	private ObdelixMSOTheme MSO_Message = null;

	protected Graphics thisGraphics = null;

	/// <summary>
	/// Cached LOGPIXELSY value; zero means it has not been read yet, so the PixelsPerInch getter
	/// queries the device once.
	/// </summary>
	private int fPixelsPerInch = 0;
	private string fSizeBuf = "";
	private int fBackgroundColor = 0;
	private int fFrameColor = 0;

	/*************
	 * Constructor
	 **************/
	public ObdelixTheme()
	{
		// Private control
		Visible = false;

		// Stays false unless the OS check below passes and IsAppThemed reports true.
		fThemesAvailable = false;
		Height = 0;
		Width = 0;
		Text = "";

		// draw the background
		fWndColor.Background = SystemColors.ControlLightLight;
		// Both colour sets get system-colour defaults here, before any theme is chosen;
		// InitThemeColor, called from ObdelixRefresh, replaces them later.
		fWndColor.Border = Color.Black;

		// draw the frame
		fBtnColor.Border = SystemColors.Window;
		fBtnColor.FocusedBegin = SystemColors.ActiveBorder;
		fBtnColor.FocusedEnd = SystemColors.Window;
		fBtnColor.SelectedBegin = SystemColors.ActiveCaptionText;
		fBtnColor.SelectedEnd = SystemColors.ActiveCaptionText;
		fBtnColor.PaneBegin = SystemColors.Window;
		fBtnColor.PaneEnd = SystemColors.Window;

		WindowsAPI.OSVERSIONINFO OSInfo = new WindowsAPI.OSVERSIONINFO();

		// GetVersionEx needs the structure size filled in before the call; Marshal.SizeOf gives
		// the unmanaged size of the struct.
		OSInfo.dwOSVersionInfoSize = Marshal.SizeOf(OSInfo);

		WindowsAPI.GetVersionEx(ref OSInfo);

		bool OS_PRE_XP = false;

		// True for version 5.1 and any later major version: 6.0 passes through the second test,
		// while 5.0 fails both.
		if ((OSInfo.dwMajorVersion == 5 && OSInfo.dwMinorVersion >= 1)
			                          || OSInfo.dwMajorVersion > 5)
		{
			OS_PRE_XP = true;
		}

		// Platform id 2 is the NT family. Returning here leaves fTheme at zero and
		// fThemesAvailable false, so no theme data is opened and ObdelixRefresh keeps Classic
		// colours when the Office path is off.
		if (OSInfo.dwPlatformId != 2 || ! OS_PRE_XP) return;

		fTheme = WindowsAPI.OpenThemeData(fHostHandle.ToInt32(), "Window");
		fThemesAvailable = WindowsAPI.IsAppThemed();
	}

	/// <summary>
	/// Copies one theme's colours into fWndColor and fBtnColor. Each case writes only some fields,
	/// and the others keep the values from the previous call. ObdelixRefresh applies Unknown and
	/// then Classic before Aero, so Aero keeps the Classic button and pane gradients. Royale
	/// changes nothing. Shadow is written only by the Office 2007 cases and BorderShadow only by
	/// Aero.
	/// </summary>
	protected void InitThemeColor(ThemeColorIndex index)
	{
		switch (index)
		{
			// Unknown uses system colours, so the window border and background follow the Windows
			// colour scheme.
			case ThemeColorIndex.Unknown:
			{
				fWndColor.Border = SystemColors.ControlDark;
				fWndColor.Background = SystemColors.Control;

				fBtnColor.Border = Color.Black;
				fBtnColor.FocusedBegin = OfficeColor.clBtnFocusedClassicBegin;
				fBtnColor.FocusedEnd = OfficeColor.clBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = SystemColors.ActiveCaptionText;
				fBtnColor.SelectedEnd = SystemColors.ActiveCaptionText;
				fBtnColor.PaneBegin = SystemColors.Control;
				fBtnColor.PaneEnd = SystemColors.Control;

				break;
			}

			case ThemeColorIndex.Classic:
			{
				fWndColor.Border = OfficeColor.clWndFrameClassic;
				fWndColor.Background = OfficeColor.clWndBackClassic;

				fBtnColor.Border = Color.Black;
				fBtnColor.FocusedBegin = OfficeColor.clBtnFocusedClassicBegin;
				fBtnColor.FocusedEnd = OfficeColor.clBtnFocusedClassicEnd;
				fBtnColor.SelectedBegin = OfficeColor.clBtnSelectClassicBegin;
				fBtnColor.SelectedEnd = OfficeColor.clBtnSelectClassicEnd;
				fBtnColor.PaneBegin = OfficeColor.clPaneClassicBegin;
				fBtnColor.PaneEnd = OfficeColor.clPaneClassicEnd;

				break;
			}

			case ThemeColorIndex.Luna_Blue:
			{
				fWndColor.Border = OfficeColor.clWndFrameBlue;
				fWndColor.Background = OfficeColor.clWndBackBlue;

				fBtnColor.Border = OfficeColor.clBtnFrameBlue;
				fBtnColor.FocusedBegin = OfficeColor.clBtnFocusedStyleBegin;
				fBtnColor.FocusedEnd = OfficeColor.clBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = OfficeColor.clBtnSelectBlueBegin;
				fBtnColor.SelectedEnd = OfficeColor.clBtnSelectBlueEnd;
				fBtnColor.PaneBegin = OfficeColor.clPaneBlueBegin;
				fBtnColor.PaneEnd = OfficeColor.clPaneBlueEnd;

				break;
			}

			case ThemeColorIndex.Luna_Olive:
			{
				fWndColor.Border = OfficeColor.clWndFrameHomeStead;
				fWndColor.Background = OfficeColor.clWndBackHomeStead;

				fBtnColor.Border = OfficeColor.clBtnFrameHomeStead;
				fBtnColor.FocusedBegin = OfficeColor.clBtnFocusedStyleBegin;
				fBtnColor.FocusedEnd = OfficeColor.clBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = OfficeColor.clBtnSelectHomeSteadBegin;
				fBtnColor.SelectedEnd = OfficeColor.clBtnSelectHomeSteadEnd;
				fBtnColor.PaneBegin = OfficeColor.clPaneHomeSteadBegin;
				fBtnColor.PaneEnd = OfficeColor.clPaneHomeSteadEnd;

				break;
			}

			case ThemeColorIndex.Luna_Silver:
			{
				fWndColor.Border = OfficeColor.clWndFrameMetallic;
				fWndColor.Background = OfficeColor.clWndBackMetallic;

				fBtnColor.Border = OfficeColor.clBtnFrameMetallic;
				fBtnColor.FocusedBegin = OfficeColor.clBtnFocusedStyleBegin;
				fBtnColor.FocusedEnd = OfficeColor.clBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = OfficeColor.clBtnSelectMetallicBegin;
				fBtnColor.SelectedEnd = OfficeColor.clBtnSelectMetallicEnd;
				fBtnColor.PaneBegin = OfficeColor.clPaneMetallicBegin;
				fBtnColor.PaneEnd = OfficeColor.clPaneMetallicEnd;

				break;
			}

			// The three Office 2007 cases share the button gradients and button border, and differ
			// only in window frame, background and pane colours. Shadow takes the end colour of
			// the window background pair.
			case ThemeColorIndex.Office2007_Blue:
			{
				fBtnColor.FocusedBegin = OfficeColor.clMSOBtnFocusedStyleBegin;
				fBtnColor.FocusedEnd = OfficeColor.clMSOBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = OfficeColor.clMSOBtnSelectedStyleBegin;
				fBtnColor.SelectedEnd = OfficeColor.clMSOBtnSelectedStyleEnd;
				fWndColor.Border = OfficeColor.clMSOWndFrameBlue;
				fWndColor.Background = OfficeColor.clMSOWndBackBlueBegin;
				fWndColor.Shadow = OfficeColor.clMSOWndBackBlueEnd;
				fBtnColor.PaneBegin = OfficeColor.clMSOPaneBlueBegin;
				fBtnColor.PaneEnd = OfficeColor.clMSOPaneBlueEnd;
				fBtnColor.Border = OfficeColor.clMSOBtnFrameSelected;

				break;
			}

			case ThemeColorIndex.Office2007_Silver:
			{
				fBtnColor.FocusedBegin = OfficeColor.clMSOBtnFocusedStyleBegin;
				fBtnColor.FocusedEnd = OfficeColor.clMSOBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = OfficeColor.clMSOBtnSelectedStyleBegin;
				fBtnColor.SelectedEnd = OfficeColor.clMSOBtnSelectedStyleEnd;
				fWndColor.Border = OfficeColor.clMSOWndFrameSilver;
				fWndColor.Background = OfficeColor.clMSOWndBackSilverBegin;
				fWndColor.Shadow = OfficeColor.clMSOWndBackSilverEnd;
				fBtnColor.PaneBegin = OfficeColor.clMSOPaneSilverBegin;
				fBtnColor.PaneEnd = OfficeColor.clMSOPaneSilverEnd;
				fBtnColor.Border = OfficeColor.clMSOBtnFrameSelected;

				break;
			}

			case ThemeColorIndex.Office2007_Black:
			{
				fBtnColor.FocusedBegin = OfficeColor.clMSOBtnFocusedStyleBegin;
				fBtnColor.FocusedEnd = OfficeColor.clMSOBtnFocusedStyleEnd;
				fBtnColor.SelectedBegin = OfficeColor.clMSOBtnSelectedStyleBegin;
				fBtnColor.SelectedEnd = OfficeColor.clMSOBtnSelectedStyleEnd;
				fWndColor.Border = OfficeColor.clMSOWndFrameBlack;
				fWndColor.Background = OfficeColor.clMSOWndBackBlackBegin;
				fWndColor.Shadow = OfficeColor.clMSOWndBackBlackEnd;
				fBtnColor.PaneBegin = OfficeColor.clMSOPaneBlackBegin;
				fBtnColor.PaneEnd = OfficeColor.clMSOPaneBlackEnd;
				fBtnColor.Border = OfficeColor.clMSOBtnFrameSelected;

				break;
			}

			// Aero sets only the window colours, the button border and its shadow.
			case ThemeColorIndex.Aero:
			{
				fWndColor.Border = OfficeColor.clWndFrameAero;
				fWndColor.Background = OfficeColor.clWndBackAero;

				fBtnColor.Border = OfficeColor.clBtnFrameAero;
				fBtnColor.BorderShadow = OfficeColor.clBtnFrameShadowAero;

				break;
			}

			case ThemeColorIndex.Royale:
			{
				break;
			}
		}
	}

	/// <summary>
	/// Holds the value that GetDPIratio returns during Initialize; it stays 1 before that call.
	/// </summary>
	internal double DPIratio
	{
		get
		{
			return fDPIratio;
		}
	}

	/// <summary>
	/// Returns the vertical screen DPI divided by 96, never below 1. For example, 120 dpi gives
	/// 1.25 and 144 gives 1.5, while 72 gives 0.75, which is raised to 1. The first read of
	/// PixelsPerInch queries the device through the control's window handle.
	/// </summary>
	internal virtual double GetDPIratio()
	{
		double result = 1;

		if (this.PixelsPerInch == PixelsPerInchNormal) return result;

		result = (double)this.PixelsPerInch /
					 (double)PixelsPerInchNormal;

		if (result < 1) result = 1;

		return result;
	}

	/// <summary>
	/// The setter always reruns InitThemeColor, even for an unchanged value, so assigning reapplies
	/// that theme's colours over the current ones.
	/// </summary>
	public ThemeColorIndex ThemeIndex
	{
		get
		{
			return fThemeIndex;
		}

		set
		{
			fThemeIndex = value;
			InitThemeColor(fThemeIndex);
		}
	}

	/// <summary>
	/// Loads the bitmap from the executing assembly's embedded resource on first use and returns
	/// the same instance afterwards. If no resource has the name from
	/// Utils.GetThemeResourceBitmapFileName, the stream is null and the Bitmap constructor throws.
	/// </summary>
	internal Bitmap OBDELIXThemeBitmap
	{
		get
		{
			if (fOBDELIXThemeBitmap != null) 
			{
				return fOBDELIXThemeBitmap;
			}
			else
			{
				Assembly myAssembly = Assembly.GetExecutingAssembly();
				Stream myStream = myAssembly.GetManifestResourceStream(Utils.GetThemeResourceBitmapFileName());
        
				fOBDELIXThemeBitmap = new Bitmap(myStream);
				return fOBDELIXThemeBitmap;
			}
		}
	}

	/// <summary>
	/// Builds a separate copy of OBDELIXThemeBitmap, loading that first if needed, and makes pure
	/// white transparent only in the copy, so the original keeps its white pixels.
	/// </summary>
	internal Bitmap OBDELIXThemeBitmapT
	{
		get
		{
			if (fOBDELIXThemeBitmapT != null)
			{
				return fOBDELIXThemeBitmapT;
			}
			else
			{
				fOBDELIXThemeBitmapT = new Bitmap(OBDELIXThemeBitmap);
				fOBDELIXThemeBitmapT.MakeTransparent(Color.FromArgb(255, 255, 255));
				return fOBDELIXThemeBitmapT;
			}
		}
	}

	/// <summary>
	/// Closes the theme data handle if one was opened, then disposes both cached bitmaps and
	/// finally the control; bitmaps handed out by the two properties are unusable after this.
	/// </summary>
	public void Dispose()
	{
		if (fTheme != 0) 
			fTheme = WindowsAPI.CloseThemeData(new IntPtr(fTheme));
    
		// Resource clean-up code
		if (fOBDELIXThemeBitmapT != null) fOBDELIXThemeBitmapT.Dispose();
		if (fOBDELIXThemeBitmap != null) fOBDELIXThemeBitmap.Dispose();
    
		base.Dispose();
	}

	/// <summary>
	/// Re-reads the menu font and then chooses the theme. With the Office theme available it maps
	/// the Office theme number. Otherwise it starts from Classic and moves to a Luna colour or Aero
	/// when a visual style is active. Every ThemeIndex assignment applies colours at once, so the
	/// last one wins, while fields it does not set keep earlier values.
	/// </summary>
	internal void ObdelixRefresh()
	{
		int MSO_Theme = 0;

		// The first thing to do
		fThemeIndex = ThemeColorIndex.Classic;

		// Update the system font for Form and Commandbar
		try
		{
			WindowsAPI.LOGFONT LogFont = WindowsAPI.GetSystemFont(WindowsAPI.NCFont.ncMenuFont);
			// Weight 700 is bold in LOGFONT terms; the check replaces any height whose magnitude
			// is under 11, so both -9 and 9 become 11.
			LogFont.lfWeight = 700;

			if (Math.Abs(LogFont.lfHeight) < 11) LogFont.lfHeight = 11;

			Font = Font.FromLogFont(LogFont);
		}
		catch (Exception e)
		{
			// A failure here only logs a warning; the control keeps its previous font and theme
			// selection goes on.
			Log.AddWarning("ObdelixTheme.ObdelixRefresh - Change system font: " + e.Message);
		}

		// Applies the Unknown system colours first, so every field has a value before a more
		// specific theme overwrites part of it.
		ThemeIndex = ThemeColorIndex.Unknown;

		if (fOfficeThemeAvailable)
		{
			// Without a message object, MSO_Theme stays 0, which falls to the default Blue case.
			if (MSO_Message != null)
				MSO_Theme = MSO_Message.ThemeIndex;

			switch (MSO_Theme)
			{
				case 2: // 2007 Silver
				{
					ThemeIndex = ThemeColorIndex.Office2007_Silver;
					break;
				}

				case 3: // 2007 Black
				{
					ThemeIndex = ThemeColorIndex.Office2007_Black;
					break;
				}
				
				default:  // 2007 Blue
				{
					ThemeIndex = ThemeColorIndex.Office2007_Blue;
					break;
				}
			}
		}
		else
		{
			// Classic stays the result whenever no visual style below matches.
			ThemeIndex = ThemeColorIndex.Classic;

			// A theme library is loaded?
			if (fThemesAvailable)
			{
				// Buffers for the theme file name, the color name and the size name
				StringBuilder FileNameBuf = new StringBuilder(255);
				StringBuilder ColorBuf = new StringBuilder(255);
				StringBuilder SizeBuf = new StringBuilder(255);
      
				// Fills three buffers of up to 255 characters with the current visual-style file
				// path, colour name and size name.
				WindowsAPI.GetCurrentThemeName(FileNameBuf, 255, ColorBuf, 255, SizeBuf, 255);
      
				fThemeFileName = FileNameBuf.ToString();
				fColorBuf = ColorBuf.ToString();

				string fBuf = "";

				int Buf2 = fThemeFileName.Length;

				if (FileNameBuf.Length > 0)
				{
					fThemeFileName = FileNameBuf.ToString();
					// The path is reduced to its file name and upper-cased below, so the prefix
					// tests ignore the folder and letter case; an empty buffer leaves fBuf empty,
					// matching neither prefix.
					fBuf = Path.GetFileName(fThemeFileName);
				}

				fThemeActive = WindowsAPI.IsThemeActive();
				fBuf = fBuf.ToUpper();

				// Colours change only while a visual style is active; otherwise Classic stays.
				if (fThemeActive)
				{
					if (fBuf.StartsWith("LUNA"))
					{
						// A LUNA file with any other colour name keeps the Classic colours.
						if (fColorBuf.ToUpper() == "NORMALCOLOR")
						{
							ThemeIndex = ThemeColorIndex.Luna_Blue;
						}
						else if (fColorBuf.ToUpper() == "HOMESTEAD")
						{
							ThemeIndex = ThemeColorIndex.Luna_Olive;
						}
						else if (fColorBuf.ToUpper() == "METALLIC")
						{
							ThemeIndex = ThemeColorIndex.Luna_Silver;
						}
					}
					else if (fBuf.StartsWith("AERO"))
						ThemeIndex = ThemeColorIndex.Aero;
				}
			}
		}
	}

	/// <summary>
	/// Draws width nested 3D borders. Inflate is cumulative, so with width 3 the rectangle shrinks
	/// by 0, then 1, then 2 more pixels per side, giving insets of 0, 1 and 3. A zero or negative
	/// width draws nothing, and exceptions are logged and rethrown.
	/// </summary>
	internal void DrawFrame3D(Graphics dc,
							  Rectangle rect,
							  int width,
							  Border3DStyle style,
							  Border3DSide sides)
	{
		try
		{
			if (width == 0)	return;

			Rectangle rc = new Rectangle(rect.Location, rect.Size);

			for (int index = 0; index < width; index++)
			{
				rc.Inflate(-index, -index);

				ControlPaint.DrawBorder3D(dc, rc, style, sides);
			}
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawFrame3D");
			throw;
		}
	}

	/// <summary>
	/// Same nested loop and insets as DrawFrame3D, but each pass draws a flat border in one colour
	/// with the given line style.
	/// </summary>
	internal void DrawFrame(Graphics dc,
							Rectangle rect,
							int width,
							Color BorderColor,
							ButtonBorderStyle style)
	{
		try
		{
			if (width == 0)	return;

			Rectangle rc = new Rectangle(rect.Location, rect.Size);

			for (int index = 0; index < width; index++)
			{
				rc.Inflate(-index, -index);

				ControlPaint.DrawBorder(dc, rc, BorderColor, style);
			}
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawFrame 1");
			throw;
		}
	}

	/// <summary>
	/// Solid-line form of the nested flat border, with the same inset pattern per pass as
	/// DrawFrame3D.
	/// </summary>
	internal void DrawFrame(Graphics dc,
							Rectangle rect,
							int width,
							Color BorderColor)
	{
		try
		{
			if (width == 0)	return;

			Rectangle rc = new Rectangle(rect.Location, rect.Size);
        
			for (int index = 0; index < width; index++)
			{
				rc.Inflate(-index, -index);

				ControlPaint.DrawBorder(dc,
										rc,
										BorderColor,
										ButtonBorderStyle.Solid);
			}
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawFrame 2");
			throw;
		}
   }

	/// <summary>
	/// Draws one solid border in a single call, giving width pixels to the chosen side and 0 to the
	/// others; only one branch of the chain runs, tested in the order Left, Right, Top, Bottom,
	/// then All.
	/// </summary>
	internal void DrawFrame(Graphics dc,
						 Rectangle rect,
						 int width,
						 Color BorderColor,
						 Border3DSide sides)
	{
		try
		{
		int left_width = 0;
		int top_width = 0;
		int right_width = 0;
		int bottom_width = 0;
    
		if ((sides & Border3DSide.Left) > 0)
			left_width = width;
		else if ((sides & Border3DSide.Right) > 0)
			right_width = width;
		else if ((sides & Border3DSide.Top) > 0)
			top_width = width;
		else if ((sides & Border3DSide.Bottom) > 0)
			bottom_width = width;
		else if ((sides & Border3DSide.All) > 0)
		{
			left_width = width;
			top_width = width;
			right_width = width;
			bottom_width = width;
		}
        
		ControlPaint.DrawBorder(dc,
								rect,
								BorderColor,
								left_width,
								ButtonBorderStyle.Solid,
								BorderColor,
								top_width,
								ButtonBorderStyle.Solid,
								BorderColor,
								right_width,
								ButtonBorderStyle.Solid,
								BorderColor,
								bottom_width,
								ButtonBorderStyle.Solid);
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawFrame 3");
			throw;
		}
	}

	// Draws a row of grip dots with a simple embossed effect
	internal void DrawDots(Graphics dc,
						   Rectangle rect,
						   bool Vertical, 
						   bool Pressed)
	{
		// Fixed dot's shadow color
		Color gfClBtnFocused_fThemeIndex_UNKNOWN = Color.FromArgb(95, 95, 95);

		int Dots = 0; 

		int DotXFix = 0, DotYFix = 0;
		int DotX = 0, DotY = 0;

		// The dot count is the run length minus 6, divided by 4 and rounded, capped at 5. For a
		// vertical rect 30 high, round(24 / 4) = 6 is capped to 5, and DotYFix = round((30 - 20) /
		// 2) = 5 centres the 20-pixel run. Short rects give zero or fewer dots and draw none.
		if (Vertical)
		{
			Dots = (int)Math.Round((rect.Height - 6) / 4d);
			if (Dots > 5) Dots = 5;
			DotYFix = (int)Math.Round((rect.Height - Dots * 4) / 2d);
			DotXFix = (int)Math.Round((rect.Width - 3) / 2d);
		}
		else
		{
			Dots = (int)Math.Round((rect.Width - 6) / 4d);
			if (Dots > 5) Dots = 5;
			DotXFix = (int)Math.Round((rect.Width - Dots * 4) / 2d);
			DotYFix = (int)Math.Round((rect.Height - 3) / 2d);
		}

		// Dots go into an off-screen bitmap of the rect's size, which is copied to dc in one
		// DrawImage call; the using block frees it even when drawing throws.
		using (Bitmap bmp = new Bitmap(rect.Width, rect.Height))
		{
			try
			{
				bmp.MakeTransparent(bmp.GetPixel(0, 0));

				// Dots sit 4 pixels apart along the run, and each unpressed dot spans 3 by 3
				// pixels, which leaves a 1-pixel gap.
				for (int index = 0; index < Dots; index++)
				{ 
					if (Vertical)
					{
						DotX = DotXFix;
						DotY = DotYFix + index * 4;
					}
					else 
					{
						DotY = DotYFix;
						DotX = DotXFix + index * 4;
					}

					// A pressed dot moves one pixel across the run and becomes a 2 by 2 block of
					// the shadow colour.
					if (Pressed)
					{
						if (Vertical) 
							DotX++;
						else 
							DotY++;
						// shift-2-right shadow
						bmp.SetPixel(DotX, DotY, gfClBtnFocused_fThemeIndex_UNKNOWN);
						bmp.SetPixel(DotX + 1, DotY, gfClBtnFocused_fThemeIndex_UNKNOWN);
						bmp.SetPixel(DotX, DotY + 1, gfClBtnFocused_fThemeIndex_UNKNOWN);
						bmp.SetPixel(DotX + 1, DotY + 1, gfClBtnFocused_fThemeIndex_UNKNOWN);
					}
					else
					{
						// shift-left hi-light
						bmp.SetPixel(DotX, DotY, SystemColors.Window);
						bmp.SetPixel(DotX + 1, DotY, SystemColors.Window);
						bmp.SetPixel(DotX, DotY + 1, SystemColors.Window);
						// colored pixel
						bmp.SetPixel(DotX + 1, DotY + 1, SystemColors.Control);
						// shift-2-right shadow
						bmp.SetPixel(DotX + 2, DotY + 1, gfClBtnFocused_fThemeIndex_UNKNOWN);
						bmp.SetPixel(DotX + 1, DotY + 2, gfClBtnFocused_fThemeIndex_UNKNOWN);
						bmp.SetPixel(DotX + 2, DotY + 2, gfClBtnFocused_fThemeIndex_UNKNOWN);
					}
				}

				dc.DrawImage(bmp, rect);
			}
			catch (Exception ex)
			{
				Log.AddException(ex.Message, "ObdelixTheme.DrawDots: ");
				throw;
			}
		}
	}

	/// <summary>
	/// Passes flags 2 and sides 15; 15 sets all four side bits (1 left, 2 top, 4 right, 8 bottom)
	/// that the themed branch tests.
	/// </summary>
	internal void DrawFrameAPI(IntPtr WinHandle,
							   int BorderSize,
							   DrawMode Mode)
	{
		DrawFrameAPI(WinHandle,
					 BorderSize,
					 Mode,
					 2,
					 15);
	}

	/// <summary>
	/// Paints a frame on the device context from GetWindowDC, which covers the non-client area too.
	/// Themed mode draws with a pen in fWndColor.Border, so the chosen theme decides the colour;
	/// Simple mode passes flags and sides to DrawEdge. The pen created here is deleted and the DC
	/// released at the end.
	/// </summary>
	internal void DrawFrameAPI(IntPtr WinHandle,
							   int BorderSize,
							   DrawMode Mode,
							   uint flags,
							   uint sides)
	{
		try
		{
			IntPtr WinDC = WindowsAPI.GetWindowDC(WinHandle);
			IntPtr PrevPen1 = WindowsAPI.GetStockObject(5);
			IntPtr PrevPen2 = WindowsAPI.SelectObject(WinDC, PrevPen1);
			IntPtr brushCOPY = IntPtr.Zero;

			WindowsAPI.RECT rc;
			WindowsAPI.GetWindowRect(WinHandle, out rc);
			// Shifts the screen rectangle so its top-left is 0,0, matching window DC coordinates.
			WindowsAPI.OffsetRect(ref rc, -rc.Left, -rc.Top);

			switch(Mode)
			{
				case DrawMode.drwThemed:
				{
					uint ColorID = WindowsAPI.ColorToRGB(fWndColor.Border.R,
												   fWndColor.Border.G,
												   fWndColor.Border.B);

					brushCOPY = WindowsAPI.CreatePen(0, BorderSize, ColorID);
					PrevPen1 = WindowsAPI.SelectObject(WinDC, brushCOPY);

					WindowsAPI.POINT aPoint;

					if ((sides & 15) == 15)  // if all sides required, do it at once
						WindowsAPI.RectangleCE(WinDC,
							                 rc.Left, rc.Top,
											 rc.Right, rc.Bottom);
					else
					{
						if ((sides & 1) != 0) //L
						{
							WindowsAPI.MoveToEx(WinDC, rc.Left,rc.Top, out aPoint);
							WindowsAPI.LineTo(WinDC, rc.Left, rc.Bottom);
						}

						if ((sides & 2) != 0) //T
						{
							WindowsAPI.MoveToEx(WinDC, rc.Left, rc.Top, out aPoint);
							WindowsAPI.LineTo(WinDC, rc.Right, rc.Top);
						}

						if ((sides & 4) != 0)//R
						{
							// Right and bottom lines are drawn one pixel inside because the rect's
							// Right and Bottom lie just outside the window.
							WindowsAPI.MoveToEx(WinDC, rc.Right - 1, rc.Top, out aPoint);
							WindowsAPI.LineTo(WinDC, rc.Right - 1, rc.Bottom);
						}

						if ((sides & 8) != 0)//B
						{
							WindowsAPI.MoveToEx(WinDC, rc.Left, rc.Bottom - 1, out aPoint);
							WindowsAPI.LineTo(WinDC, rc.Right, rc.Bottom - 1);
						}
					}

					break;
				}

				case DrawMode.drwSimple:
				{
					brushCOPY = WindowsAPI.CreatePen(0,
												BorderSize,
												(uint)SystemColors.Control.ToArgb());

					PrevPen1 = WindowsAPI.SelectObject(WinDC, brushCOPY);

					WindowsAPI.DrawEdge(WinDC, ref rc, flags, sides);

					break;
				}
			}

			// Earlier selections are restored before the pen is deleted, since GDI objects should
			// not be deleted while still selected into a DC.
			WindowsAPI.SelectObject(WinDC, PrevPen2);
			WindowsAPI.SelectObject(WinDC, PrevPen1);
			WindowsAPI.DeleteObject(brushCOPY);
			WindowsAPI.ReleaseDC(WinHandle, WinDC);
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawFrameAPI");
			throw;
		}
	}

	/// <summary>
	/// Fills rect with the theme background in themed mode and with the system Control colour
	/// otherwise; the brush is disposed in finally even when filling throws.
	/// </summary>
	internal void DrawBackGround(Graphics dc,
								 Rectangle rect,
								 DrawMode mode)
	{
		SolidBrush br = new SolidBrush(SystemColors.Control);

		try
		{
			if (mode == DrawMode.drwThemed)
				br.Color = fWndColor.Background;

			dc.FillRectangle(br, rect);
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawBackGround");
			throw;
		}
		finally
		{
			br.Dispose();
		}
	}

	/// <summary>
	/// Renders a vertical gradient line by line into an off-screen bitmap of Rect's size, then
	/// draws that bitmap onto dc at Rect; an empty Rect draws nothing.
	/// </summary>
	internal void DrawTransBackGround(Graphics dc,
							  		  int GradientRange,
							  		  Rectangle Rect, 
							  		  Color BeginColor,
							  		  Color EndColor)
	{
		Bitmap bmp = null;
		Graphics canvs = null;

		try
		{
			if (Rect.IsEmpty) return;

			// create a drawing canvas
			bmp = new Bitmap(Rect.Width, Rect.Height);
			canvs = Graphics.FromImage(bmp);

			// The colour step per row is (End - Begin) / GradientRange. For example, red 100 to
			// 200 over a range of 50 adds 2 per row. The index counts from Rect.Top, so the colour
			// depends on the absolute row. Values are clamped to 0..255.
			double d = (double) 255 / GradientRange;
			double rd = (double)(EndColor.R - BeginColor.R) / 255;
			double gd = (double)(EndColor.G - BeginColor.G) / 255;
			double bd = (double)(EndColor.B - BeginColor.B) / 255;

			// Each line goes to row index - Rect.Top of the bitmap, so the first row lands at 0.
			for (int index = Rect.Top; index <= Rect.Bottom; index++)
			{
				int R = BeginColor.R + (int)Math.Round(rd * d * index);
				if (R > 255) R = 255; else if (R < 0) R = 0;

				int G = BeginColor.G + (int)Math.Round(gd * d * index);
				if (G > 255) G = 255; else if (G < 0) G = 0;

				int B = BeginColor.B + (int)Math.Round(bd * d * index);
				if (B > 255) B = 255; else if (B < 0) B = 0;

				Pen p = new Pen(Color.FromArgb(R, G, B));

				canvs.DrawLine(p, 0, index - Rect.Top, Rect.Width, index - Rect.Top);
				
				p.Dispose();
				p = null;
			}

			dc.DrawImage(bmp, Rect);
		}
		catch (Exception ex)
		{
			Log.AddException(ex.Message, "ObdelixTheme.DrawTransBackGround: ");
			throw;
		}
		finally
		{
			// Both objects are released in finally, also when Rect is empty and neither was
			// created.
			if (bmp != null) bmp.Dispose();
			if (canvs != null) canvs.Dispose();
		}
	}

	/// <summary>
	/// Sets up state in the order ObdelixRefresh relies on. It stores the host values, enables the
	/// Office path only for version 12 and creates the Office theme object once. It then computes
	/// the DPI ratio and refreshes, and a repeat call keeps the existing object.
	/// </summary>
	internal virtual void Initialize(int AppVersion, int ItemType, IntPtr AHostHandle)
	{
		fAppVersion = AppVersion;
		fOfficeThemeAvailable = AppVersion == 12;
		fHostHandle = AHostHandle;
		fItemType = ItemType;

		if (MSO_Message == null & fOfficeThemeAvailable)
		{
			MSO_Message = new ObdelixMSOTheme(this);
		}

		// Reading PixelsPerInch here creates the control's window handle if it does not exist yet.
		fDPIratio = GetDPIratio();

		ObdelixRefresh();
	}

	// Refreshes the theme when the system theme changes
	protected override void WndProc(ref Message m)
	{
		// The base handler runs first for every message; only WM_THEMECHANGED triggers a new theme
		// selection.
		base.WndProc (ref m);

		Int32 fID_ThemeChanged = (Int32)m.Msg;

		if (fID_ThemeChanged != WindowsAPI.WM_THEMECHANGED) return;

		ObdelixRefresh();
	}

	/// <summary>
	/// Reads LOGPIXELSY once through a DC of this control and caches it; the warning is logged only
	/// on that first read, and later DPI changes are not picked up.
	/// </summary>
	internal int PixelsPerInch
	{
		get
		{
			if (fPixelsPerInch == 0)
			{
				Log.AddWarning(this.GetType().Name + ".Get_PixelPerInch");
				IntPtr hdc = WindowsAPI.GetDC(Handle);
				fPixelsPerInch = WindowsAPI.GetDeviceCaps(hdc, WindowsAPI.LOGPIXELSY);
				WindowsAPI.ReleaseDC(Handle, hdc);
			}

			return fPixelsPerInch;
		}
	}

	/// <summary>
	/// Result of IsThemeActive from the last ObdelixRefresh that reached the visual-style query;
	/// false if none did.
	/// </summary>
	internal bool ThemeActive
	{
		get { return fThemeActive;  }
	}

	internal bool ThemesAvailable
	{ 
		get { return fThemesAvailable; }
	}
	/// <summary>
	/// Full path from GetCurrentThemeName; null until ObdelixRefresh queries it.
	/// </summary>
	internal string ThemeFileName
	{
		get { return fThemeFileName; }
	}

	/// <summary>
	/// Colour scheme name from the same query, compared in upper case against the three Luna colour
	/// names.
	/// </summary>
	internal string ColorBufName
	{
		get { return fColorBuf; }
	}

	internal string SizeBufBame
	{
		get { return fSizeBuf; }
	}

	internal int BackgroundColor
	{
		get { return fBackgroundColor; }
	}

	internal int FrameColor
	{
		get { return fFrameColor; }
	}
}
}
