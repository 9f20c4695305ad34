/*
 * Tracks which add-in form is active and sends a focus notification to each form whenever that
 * changes.
 */
using System;

namespace ObroVik.Extensions
{
    internal class OBDELIXCustomHook
    {
        public OBDELIXCustomHook()
        {
        }

        private IntPtr fActiveFormHandle = IntPtr.Zero;

        internal void DoFocused(IntPtr handleFocused, bool flagFocused) 
        {
		    // Sent synchronously, so the form handles command 111 before this returns; the flag is
		    // passed as 1 or 0.
		    WindowsAPI.SendMessage(
			    handleFocused,
                (int) SubclassMessages.msgObdelixCommand,
			    (IntPtr) 111,
			    (IntPtr) System.Convert.ToInt32(flagFocused));
        }

	    internal IntPtr ActiveFormHandle
	    {
		    get
		    {
			    return fActiveFormHandle;
		    }
		    set
		    {
			    if (fActiveFormHandle != value)
			    {
				    // Example: changing A to B sends false to A, then true to B; changing A to
				    // Zero notifies only A; setting the same handle again sends nothing.
				    if ((int) fActiveFormHandle > 0)
				    {
					    DoFocused(fActiveFormHandle, false);
					    if ((int) value > 0)
						    DoFocused(value, true);
				    }
				    else if ((int) value > 0)
				    {
					    DoFocused(value, true);
				    }
				    fActiveFormHandle = value;
			    }
		    }
	    }
    }
}
