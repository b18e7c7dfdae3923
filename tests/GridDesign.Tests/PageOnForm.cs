using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGrid.Design;
using Infragistics.Win.UltraWinTabControl;
using Xunit;

// The pages share one UI thread and the registry, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace GridDesign.Tests
{
	/// <summary>
	/// The manage layouts page on a shown form beside a grid, as the designer host puts it, and
	/// what a person does on it.
	/// </summary>
	internal sealed class PageOnForm : IDisposable
	{
		public readonly Form Form = new Form { Width = 1000, Height = 440 };
		public readonly UltraGrid Grid = new UltraGrid { Dock = DockStyle.Fill };
		public readonly ManageLayoutsPageControl Page;
		public int Dirtied;

		public PageOnForm()
		{
			Page = new ManageLayoutsPageControl(Grid) { Dock = DockStyle.Right };
			Page.DirtyStateChanged += delegate { Dirtied++; };
			Form.Controls.Add(Grid);
			Form.Controls.Add(Page);
			Form.Show();
			Application.DoEvents();
		}

		public static T Field<T>(object owner, string name)
		{
			return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
		}

		public LayoutPickerControl Source => Field<LayoutPickerControl>(Page, "sourceLayoutPicker");
		public LayoutPickerControl Dest => Field<LayoutPickerControl>(Page, "destLayoutPicker");
		public UltraButton Action => Field<UltraButton>(Page, "cmdPerformLayoutAction");
		public UltraTabControl Tabs => Field<UltraTabControl>(Page, "tabManageLayouts");

		public void Pick(LayoutPickerControl picker, LayoutSource source, string entryOrFile = null)
		{
			picker.SelectedLayoutSourceOption = source;
			if (source == LayoutSource.LayoutsCollection)
				Field<ComboBox>(picker, "cboLayoutCollectionEntry").Text = entryOrFile;
			if (source == LayoutSource.LayoutFile)
				Field<TextBox>(picker, "txtFilename").Text = entryOrFile;
		}

		/// <summary>Unchecks "All Categories" and checks the given ones in the list.</summary>
		public void Categories(params PropertyCategories[] categories)
		{
			Field<CheckBox>(Page, "chAllPropertyCategories").Checked = false;
			CheckedListBox list = Field<CheckedListBox>(Page, "liCategories");
			foreach (PropertyCategories c in categories)
				list.SetItemChecked(list.Items.IndexOf(c), true);
			Application.DoEvents();
		}

		/// <summary>Clicks the action button, answers Yes to each box it opens and returns their captions.</summary>
		public List<string> Perform()
		{
			var captions = new List<string>();
			var timer = new Timer { Interval = 50 };
			timer.Tick += delegate
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
				{
					captions.Add(f.Text);
					f.DialogResult = DialogResult.Yes;
				}
			};
			timer.Start();
			try
			{
				Action.PerformClick();
			}
			finally
			{
				timer.Dispose();
			}
			return captions;
		}

		public void Dispose()
		{
			Form.Dispose();
		}
	}
}
