namespace Infragistics.Win.UltraWinGrid.Design
{
	/// <summary>
	/// Where a layout picker takes its layout from.
	/// </summary>
	internal enum LayoutSource
	{
		None,
		DisplayLayout,
		LayoutsCollection,
		LayoutFile
	}

	/// <summary>
	/// What the Manage Layouts page does with the chosen layouts.
	/// </summary>
	internal enum LayoutAction
	{
		Reset,
		Copy
	}
}
