namespace ObroVik.Forms
{
	/// <summary>
	/// Commands between the forms listed in one region, sent in wParam of
	/// SubclassMessages.msgObdelixCommand.
	/// </summary>
	internal enum CommandsIntegration
	{
		/// <summary>The form leaves the region because the region's owner hides all its forms.</summary>
		commDeactivate = 200
	}
}
