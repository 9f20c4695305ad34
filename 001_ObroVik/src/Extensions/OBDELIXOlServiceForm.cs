namespace ObroVik.Extensions
{
	/// <summary>
	///  Internal class inherit from the OBDELIXForm
	/// </summary>
	internal class OBDELIXOlServiceForm : OBDELIXForm
	{
		/// <summary>
		/// Marks the form as client-laid-out before any base-class logic reads the layout fields.
		/// </summary>
		public OBDELIXOlServiceForm()
		{
			fIsClientLayout = true;
			fObdelixLayout = OBDELIXWindowLayout.Client;
		}


		/// <summary>
		/// Builds the helper objects this form type uses; each gets this form as its owner where it
		/// takes one.
		/// </summary>
		internal override void CreateObdelixObjectInstances() 
		{
			fFormRegion = new ObdelixFormRegion(this);
			fTheme = new ObdelixTheme();
			fAppWindow = new AppWindow(this);
			fContainerForm = new ObdelixContainerOL(this);
			fSplitter = new ObdelixSplitterOL(this);
		}



		#region internal

		/// <summary>
		/// move the window up one pixel for inspector(microsoft issues)
		/// </summary>
		/// <param name="layout"></param>
		internal override void OffsetFormPosition(OBDELIXWindowLayout layout)
		{
			// Only the 2003 host's inspector windows are shifted, and Word document inspectors are
			// left as they are.
			if(fHostVersion == OBDELIXHostVersion.v2003 && IsInspector() && fItemType != (int)ObdelixItemType.WordDocumentInspector)
			{
				if (ObdelixLayout == OBDELIXWindowLayout.Client)
				{
					// Moves the pane up by one pixel and grows the application window by the same
					// pixel, so the bottom edge stays where it was.
					ScreenPos.y -= 1;
					appWindow.ScreenPos.y -=1;
					appWindow.ScreenPos.cy += 1;
				}
			}
		}

		/// <summary>
		/// Left empty on purpose so this form type draws no border.
		/// </summary>
		internal override void DrawBorder()
		{

		}

		#endregion

	}
}
