namespace ObroVik.Extensions
{
	using System;
	using System.Windows.Forms;
	/// <summary>
	/// Hidden child window of the desktop that only listens for colour and theme broadcasts and
	/// forwards them to the linked ObdelixTheme window.
	/// </summary>
	internal class ObdelixMSOTheme : NativeWindow
	{
        private const int WM_SYSCOLORCHANGE = 0x0015;

        public ObdelixMSOTheme(ObdelixTheme AObdelixTheme)
		{
			CreateParams cp = new CreateParams();
			cp.Parent = WindowsAPI.GetDesktopWindow();   
			cp.Style = WindowsAPI.WS_CHILD;
			cp.Caption = "";
			// The handle is created before fObdelixTheme is assigned, so a broadcast that arrives
			// during creation finds the field null and is not forwarded.
			CreateHandle(cp);
			if(Handle == IntPtr.Zero)
			{
				 MessageBox.Show("ADXMSOTheme does not have a handle");
			}
			fObdelixTheme = AObdelixTheme;
		}
		
		#region Fields
        private IntPtr _obdelixHandle = IntPtr.Zero;
        internal IntPtr ObdelixHandle
        {
	        get
	        {
                // The handle is cached on first read. Later reads return the cached value even
                // after the window is destroyed.
                if (this._obdelixHandle == IntPtr.Zero) this._obdelixHandle = this.Handle;
                return this._obdelixHandle;
	        }
        }
        private ObdelixTheme fObdelixTheme = null;
		#endregion
		#region Methods
        private int GetThemeIndex()
        {
            Microsoft.Win32.RegistryKey key = null;
            int ret = 0;
            try
            {
                // CreateSubKey creates any missing keys, so reading the theme can write empty keys
                // under HKCU. When the "Theme" value is absent the result is 0.
                key = Microsoft.Win32.Registry.CurrentUser
                                  .CreateSubKey(@"Software\Microsoft\Office\12.0\Common");
                if (key != null)
                {
                    // The cast throws when "Theme" is stored as a string or other non-DWORD type.
                    // The finally block still closes the key.
                    ret = (int)key.GetValue("Theme", 0);
                }
            }
            finally
            {
                if (key != null) key.Close();
            }
            return ret;
        }
		#endregion
		#region Properties
        internal int ThemeIndex
		{
            get{return GetThemeIndex();}
		}
		#endregion
		#region overridden methods
		protected override void WndProc(ref System.Windows.Forms.Message m)
		{
			// The message is handled by the default window first; forwarding happens afterwards.
			base.WndProc(ref m);
			if (m.Msg == (int)SubclassMessages.msgMSOBroadcastChange 
                || m.Msg == WindowsAPI.WM_THEMECHANGED || m.Msg == WM_SYSCOLORCHANGE)
			{
                if (fObdelixTheme != null) 
                {
                    // The theme-changed message is sent before WM_PAINT, so the theme window
                    // reloads its colours before it repaints.
                    WindowsAPI.SendMessage(fObdelixTheme.Handle, WindowsAPI.WM_THEMECHANGED, IntPtr.Zero, IntPtr.Zero);
                    WindowsAPI.SendMessage(fObdelixTheme.Handle, WindowsAPI.WM_PAINT, IntPtr.Zero, IntPtr.Zero);
                }
 			}
		}
		#endregion 
	}
}
