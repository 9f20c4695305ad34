using System;

namespace ObroVik.Extensions
{
	/// <summary>
	/// Internal class for the events of the ObroVik.Extensions.OBDELIXForm.CloseButtonClick
	/// </summary>
    internal class OBDELIXCloseButtonClickEventArgsInternal : EventArgs, IDisposable
	{
		/// <summary>
		/// Defaults to true, so the form closes unless a handler sets this to false.
		/// </summary>
		private bool fCloseForm = true;

		/// <summary>
		/// The internal constructor for the ObroVik.Extensions.OBDELIXCloseButtonClickEventArgsInternal class. 
		/// </summary>
		internal OBDELIXCloseButtonClickEventArgsInternal()
		{
			fCloseForm = true;
		}
		/// <summary>
		/// get/set the prevent event processing and close the form
		/// True - close the form, False - prevent event processing
		/// </summary>
		public bool CloseForm
		{
			get
			{
				return fCloseForm;
			}
			set
			{
				// Writes only when the value changes; setting the same value again has no effect.
				if (!(value == fCloseForm))
					fCloseForm = value;
			}
		}

        /// <summary>
        /// Nothing to release; the interface lets callers wrap the args in a using block.
        /// </summary>
        void IDisposable.Dispose()
        {
        }
	}
}
