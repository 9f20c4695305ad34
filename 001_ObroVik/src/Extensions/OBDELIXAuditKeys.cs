using System.Windows.Forms;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal class for checking key states.
	/// </summary>
    internal class OBDELIXAuditKeys
	{
		/// <summary>
		/// Constant HightKey = 255
		/// </summary>
		public const int HightKey = 255;
		/// <summary>
		/// This is a struct field that is overwritten on each read, and it is returned as a copy.
		/// </summary>
		private AuditKey auditKey;

		/// <summary>
		/// Initializes a new instance of the OBDELIXAuditKeys class. 
		/// </summary>
		public OBDELIXAuditKeys()
		{
		}
		
		/// <summary>
		/// gets state of key.
		/// </summary>
		public AuditKey this[Keys key]
		{
			get
			{
				auditKey.EnableAction = true;
				auditKey.State = AuditKeyState.csReleased;
				short result = WindowsAPI.GetKeyState((int) key);

				// The 0x80 bit of GetKeyState's result is set while the key is down; the toggle
				// bit is ignored.
				if ((result & 128) > 0)
					auditKey.State = AuditKeyState.csPressed;
				return auditKey;
			}
		}

	}
}
