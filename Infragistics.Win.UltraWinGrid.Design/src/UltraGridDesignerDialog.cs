namespace Infragistics.Win.UltraWinGrid.Design
{
	/// <summary>
	/// The grid designer dialog belongs to the host; its pages use only its registry key.
	/// </summary>
	internal sealed class UltraGridDesignerDialog
	{
		/// <summary>
		/// Registry key (under HKEY_CURRENT_USER) below which the designer's pages keep their settings.
		/// </summary>
		internal const string DESIGNER_REG_KEY = "Software\\Infragistics.Win.UltraWinGrid.Design\\UltraGridDesigner";

		private UltraGridDesignerDialog()
		{
		}
	}
}
