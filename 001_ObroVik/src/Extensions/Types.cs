using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ObroVik.Extensions
{
	#region Enums

	/// <summary>
	/// The edge of the host window a form is docked to; Client covers the host window.
	/// </summary>
	internal enum OBDELIXWindowLayout
	{
		Left,
		Right,
		Top,
		Bottom,
		Client
	}

	internal enum ObdelixRegionState
	{
		ssNormal,
		ssMinimize
	}

	/// <summary>
	/// The host window a form docks into. Excel uses 1-3, Outlook explorers 4-9, inspectors 10-13,
	/// Word 14-19 and Outlook Express from 27 on.
	/// </summary>
	internal enum ObdelixItemType
	{
		XLMain = 1,
		XLSheet = 2,
		WordDocumentInspector = 13,
		OePreviewPane = 27
	}

	/// <summary>
	/// Office host versions, held as the plain numbers fHostVersion stores.
	/// </summary>
	internal static class OBDELIXHostVersion
	{
		internal const int v2000 = 9;
		internal const int v2002 = 10;
		internal const int v2003 = 11;
		internal const int v2007 = 12;
	}

	internal enum ObdelixItemState
	{
		isUp,
		isFocused,
		isPressed,
		isDisabled
	}

	[Flags]
	internal enum ObdelixPaneButton
	{
		pbNone = 0,
		pbBack = 1,
		pbNext = 2,
		pbMenu = 4,
		pbClose = 8,
		pbDots = 16
	}

	[Flags]
	internal enum ObdelixTaskPaneOption
	{
		toNone = 0,
		toShowBorder = 1,
		toDraw2007 = 2,
		toStretchButtonPane = 4,
		toStretchTitle = 8
	}

	[Flags]
	internal enum ObdelixTaskPanePreset
	{
		tpsDefault = 0,
		tpsXP = 1
	}

	/// <summary>
	/// The column of the theme bitmap each theme uses (Unknown has none).
	/// </summary>
	internal enum ThemeColorIndex
	{
		Unknown = -1,
		Classic = 0,
		Luna_Blue,
		Luna_Olive,
		Luna_Silver,
		Aero,
		Royale,
		Office2007_Blue,
		Office2007_Silver,
		Office2007_Black
	}

	/// <summary>
	/// The glyph of a header button in the theme bitmap.
	/// </summary>
	internal enum ButtonImageIndex
	{
		btnBack,
		btnNext,
		btnMenu,
		btnClose
	}

	internal enum DrawMode
	{
		drwSimple,
		drwThemed
	}

	internal enum ObdelixGradientStyle
	{
		gtTopToBottom,
		gtLeftToRight,
		gtVerticalToCenter,
		gtHorizontalToCenter,
		gtCornerTopLeft,
		gtCornerTopRight,
		gtCornerBottomRight,
		gtCornerBottomLeft,
		gtEllipse
	}

	internal enum ObdelixGradientDirection
	{
		gdNormal,
		gdReverse
	}

	internal enum ObdelixSplitMotion
	{
		traverse,
		dragging
	}

	public enum AuditKeyState
	{
		csReleased,
		csPressed
	}

	internal enum GetContainer
	{
		Unknown = 0,
		Form = 1
	}

	internal enum HostVersions
	{
		apOutlook = 100,
		apProject = 200
	}

	/// <summary>
	/// Commands sent in wParam of SubclassMessages.msgObdelixCommand to a form.
	/// </summary>
	internal enum ObdelixCommand
	{
		/// <summary>Focus goes back to the form that had it when the host was deactivated.</summary>
		obdelixRestoreFocus = 44,
		/// <summary>lParam points to an OBDELIXKeyInfo; the result is an OBDELIXKeyFilterAction.</summary>
		obdelixKeyFilter = 60,
		/// <summary>Answered with 77 by every OBDELIXForm, so a window can be recognised as one.</summary>
		obdelixIsForm = 70,
		/// <summary>The form takes over the region of its host window (sent by the region's owner).</summary>
		obdelixTakeRegion = 80,
		/// <summary>The host's children changed; the form lays its region out again.</summary>
		obdelixRefresh = 90,
		/// <summary>lParam is 1 when the form got the focus and 0 when it lost it.</summary>
		obdelixFocused = 111
	}

	/// <summary>
	/// Private window messages shared by every add-in that docks into the same host window.
	/// </summary>
	internal enum SubclassMessages
	{
		msgObdelixCommand = 0x8A01,
		msgMSOBroadcastChange,
		msgWMIGetControl,
		msgWMIPosChange,
		msgWMISetPos,
		msgExistServiceForm,
		msgObdelixCloseButtonClick,
		msgObdelixDestroyEmbededWindow,
		msgExists,
		msgUpdateFormParam,
		msgExistsLayout,
		msgHideAllRegionForms,
		msgGetTypeSublass,
		msgAddForm,
		msgSetActivate,
		msgSetContainer,
		msgDeleteForm,
		msgGetAppWindowPos,
		msgGetRegionParam,
		msgSetLatestProc,
		msgSetNewProc,
		msgSetMainPos,
		msgGetContainerForm,
		msgDelProc
	}

	#endregion

	#region Structures

	/// <summary>
	/// A form as the forms of one region know it. The structure is copied through unmanaged
	/// memory between add-ins, so the caption has a fixed size.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
	internal struct ObdelixFormParam
	{
		public IntPtr FormHandle;
		[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
		public string Caption;
		public int ItemType;
		public OBDELIXWindowLayout Layout;
		/// <summary>Number of entries List points to.</summary>
		public int Count;
		/// <summary>An array of ObdelixFormParam in unmanaged memory.</summary>
		public IntPtr List;
		public WindowsAPI.WINDOWPOS MainPos;
	}

	[StructLayout(LayoutKind.Sequential)]
	internal struct ObdelixRegionParam
	{
		public ObdelixRegionState State;
		public int Size;
	}

	/// <summary>
	/// Where and how a form is docked: the windows involved and the docking options.
	/// </summary>
	internal struct AppWindowProperty
	{
		public IntPtr HostHandle;
		public IntPtr WindowHandle;
		public IntPtr ReceiverHandle;
		public int ItemType;
		public int Layout;
		/// <summary>0: the form docks into WindowHandle; 1: into a window put around it.</summary>
		public int ContainerType;
		public int HostVersion;
		/// <summary>0: no splitter, the form is sized by code; 1: the standard splitter.</summary>
		public int Splitter;
		/// <summary>Pixels the form keeps from the host window's edges across its docked side.</summary>
		public int Offset;
		public bool AlwaysShowHeader;
		public bool CloseButton;
		public string Caption;
	}

	[StructLayout(LayoutKind.Sequential)]
	internal struct OBDELIXKeyInfo
	{
		public bool Alt;
		public bool Control;
		public bool Shift;
		public Keys KeyCode;
		public int KeyValue;
		public AuditKeyState State;
	}

	internal struct AuditKey
	{
		public bool EnableAction;
		public AuditKeyState State;
	}

	internal struct ObdelixSplitterDepth
	{
		public int Normal;
		public int Collapsed;
	}

	#endregion

	#region Colours

	internal class WindowColor
	{
		public Color Background;
		public Color Border;
		public Color Shadow;
	}

	internal class ButtonColor
	{
		public Color Border;
		public Color BorderShadow;
		public Color FocusedBegin;
		public Color FocusedEnd;
		public Color SelectedBegin;
		public Color SelectedEnd;
		public Color PaneBegin;
		public Color PaneEnd;
	}

	/// <summary>
	/// The palettes of the Windows themes (Classic, Luna blue/olive/silver, Aero) and of the
	/// Office 2007 colour schemes (blue, silver, black).
	/// </summary>
	internal class OfficeColors
	{
		// Windows Classic
		public Color clWndFrameClassic = SystemColors.ControlDark;
		public Color clWndBackClassic = SystemColors.Control;
		public Color clBtnFocusedClassicBegin = Color.FromArgb(182, 189, 210);
		public Color clBtnFocusedClassicEnd = Color.FromArgb(182, 189, 210);
		public Color clBtnSelectClassicBegin = Color.FromArgb(133, 146, 181);
		public Color clBtnSelectClassicEnd = Color.FromArgb(133, 146, 181);
		public Color clPaneClassicBegin = SystemColors.ControlLightLight;
		public Color clPaneClassicEnd = SystemColors.Control;

		// Luna, shared by the three colour schemes
		public Color clBtnFocusedStyleBegin = Color.FromArgb(255, 244, 204);
		public Color clBtnFocusedStyleEnd = Color.FromArgb(255, 214, 154);

		// Luna blue
		public Color clWndFrameBlue = Color.FromArgb(0, 45, 150);
		public Color clWndBackBlue = Color.FromArgb(196, 218, 250);
		public Color clBtnFrameBlue = Color.FromArgb(0, 0, 128);
		public Color clBtnSelectBlueBegin = Color.FromArgb(254, 145, 78);
		public Color clBtnSelectBlueEnd = Color.FromArgb(255, 211, 142);
		public Color clPaneBlueBegin = Color.FromArgb(221, 236, 254);
		public Color clPaneBlueEnd = Color.FromArgb(129, 169, 226);

		// Luna olive (HomeStead)
		public Color clWndFrameHomeStead = Color.FromArgb(96, 119, 66);
		public Color clWndBackHomeStead = Color.FromArgb(242, 240, 228);
		public Color clBtnFrameHomeStead = Color.FromArgb(63, 93, 56);
		public Color clBtnSelectHomeSteadBegin = Color.FromArgb(254, 145, 78);
		public Color clBtnSelectHomeSteadEnd = Color.FromArgb(255, 211, 142);
		public Color clPaneHomeSteadBegin = Color.FromArgb(244, 247, 222);
		public Color clPaneHomeSteadEnd = Color.FromArgb(183, 198, 145);

		// Luna silver (Metallic)
		public Color clWndFrameMetallic = Color.FromArgb(124, 124, 148);
		public Color clWndBackMetallic = Color.FromArgb(238, 238, 244);
		public Color clBtnFrameMetallic = Color.FromArgb(75, 75, 111);
		public Color clBtnSelectMetallicBegin = Color.FromArgb(254, 145, 78);
		public Color clBtnSelectMetallicEnd = Color.FromArgb(255, 211, 142);
		public Color clPaneMetallicBegin = Color.FromArgb(243, 244, 250);
		public Color clPaneMetallicEnd = Color.FromArgb(153, 151, 181);

		// Aero
		public Color clWndFrameAero = Color.FromArgb(160, 160, 160);
		public Color clWndBackAero = Color.FromArgb(240, 240, 240);
		public Color clBtnFrameAero = Color.FromArgb(60, 127, 177);
		public Color clBtnFrameShadowAero = Color.FromArgb(213, 233, 247);

		// Office 2007, shared by the three colour schemes
		public Color clMSOBtnFocusedStyleBegin = Color.FromArgb(255, 245, 204);
		public Color clMSOBtnFocusedStyleEnd = Color.FromArgb(255, 219, 117);
		public Color clMSOBtnSelectedStyleBegin = Color.FromArgb(252, 151, 61);
		public Color clMSOBtnSelectedStyleEnd = Color.FromArgb(255, 184, 94);
		public Color clMSOBtnFrameSelected = Color.FromArgb(255, 189, 105);

		// Office 2007 blue
		public Color clMSOWndFrameBlue = Color.FromArgb(101, 147, 207);
		public Color clMSOWndBackBlueBegin = Color.FromArgb(191, 219, 255);
		public Color clMSOWndBackBlueEnd = Color.FromArgb(158, 190, 235);
		public Color clMSOPaneBlueBegin = Color.FromArgb(227, 239, 255);
		public Color clMSOPaneBlueEnd = Color.FromArgb(175, 210, 255);

		// Office 2007 silver
		public Color clMSOWndFrameSilver = Color.FromArgb(111, 112, 116);
		public Color clMSOWndBackSilverBegin = Color.FromArgb(208, 212, 221);
		public Color clMSOWndBackSilverEnd = Color.FromArgb(179, 183, 194);
		public Color clMSOPaneSilverBegin = Color.FromArgb(248, 248, 248);
		public Color clMSOPaneSilverEnd = Color.FromArgb(199, 203, 209);

		// Office 2007 black
		public Color clMSOWndFrameBlack = Color.FromArgb(76, 83, 92);
		public Color clMSOWndBackBlackBegin = Color.FromArgb(83, 83, 83);
		public Color clMSOWndBackBlackEnd = Color.FromArgb(62, 62, 62);
		public Color clMSOPaneBlackBegin = Color.FromArgb(240, 241, 242);
		public Color clMSOPaneBlackEnd = Color.FromArgb(189, 193, 200);
	}

	#endregion

	#region Delegates

	internal delegate void BtnMouseClick_EventHandler(object sender, ObdelixPaneButton pb);
	internal delegate void BtnChangeStateEvent_EventHandler(object sender, ObdelixPaneButton pb, ref bool Enabled);
	public delegate void OBDELIXErrorEventHandler(object sender, ObroVik.XL.OBDELIXErrorEventArgs e);
	internal delegate void ObdelixXLCellEventHandler();

	#endregion
}
