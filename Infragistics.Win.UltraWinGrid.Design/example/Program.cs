using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGrid.Design;

namespace LayoutsExample
{
	/// <summary>
	/// Does the designer host's part for the Manage Layouts page: a grid bound to a small table and
	/// the page beside it. The page's settings are saved when the window closes.
	/// </summary>
	internal static class Program
	{
		[STAThread]
		private static void Main()
		{
			Application.EnableVisualStyles();
			DataTable table = new DataTable("Orders");
			table.Columns.Add("Customer", typeof(string));
			table.Columns.Add("City", typeof(string));
			table.Columns.Add("Amount", typeof(decimal));
			table.Rows.Add("Ann", "Oslo", 12.5m);
			table.Rows.Add("Bob", "Lyon", 7m);
			table.Rows.Add("Cid", "Bonn", 30.25m);

			Form form = new Form { Text = "Manage Layouts", ClientSize = new Size(960, 400) };
			UltraGrid grid = new UltraGrid { Dock = DockStyle.Fill, DataSource = table };
			// The layout being designed: an appearance and a general setting, to be reset or copied.
			grid.DisplayLayout.Override.RowAlternateAppearance.BackColor = Color.LightYellow;
			grid.DisplayLayout.Override.RowSelectors = DefaultableBoolean.False;
			ManageLayoutsPageControl page = new ManageLayoutsPageControl(grid) { Dock = DockStyle.Right };
			page.DirtyStateChanged += delegate { form.Text = "Manage Layouts (modified)"; };
			form.FormClosing += delegate { page.SaveSettingsToRegistry(); };
			form.Controls.Add(grid);
			form.Controls.Add(page);
			Application.Run(form);
		}
	}
}
