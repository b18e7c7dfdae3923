/*
 * Drives the grid designer's manage layouts page through PageOnForm as a person would, by picking
 * sources and destinations, checking property categories and clicking the action button, then
 * checks the grid's layouts, the captions of the boxes shown and whether the button is enabled.
 * The constructor and Dispose save, clear and restore the page's registry settings, so each test
 * starts from defaults and the machine keeps its own. Design marks one property in the General
 * category and one in Bands, so HasDesign can tell which categories a reset or copy touched.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGrid.Design;
using Microsoft.Win32;
using Xunit;

namespace GridDesign.Tests
{
	public class ManageLayoutsPageTests : IDisposable
	{
		// The page brings back the settings saved on this machine. Each test starts without them,
		// and they are put back after it.
		const string SettingsKey = UltraGridDesignerDialog.DESIGNER_REG_KEY + "\\ManageLayoutsPage";
		/// <summary>
		/// Value names and values found under the key before the test, written back by Dispose.
		/// </summary>
		readonly Dictionary<string, object> saved = new Dictionary<string, object>();

		public ManageLayoutsPageTests()
		{
			using (RegistryKey settings = Registry.CurrentUser.CreateSubKey(SettingsKey))
				foreach (string name in settings.GetValueNames())
					saved[name] = settings.GetValue(name);
			// The false argument means no exception is thrown when the key does not exist.
			Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, false);
		}

		public void Dispose()
		{
			// The key is deleted first so values the test added do not survive next to the
			// restored ones.
			Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, false);
			using (RegistryKey settings = Registry.CurrentUser.CreateSubKey(SettingsKey))
				foreach (var value in saved)
					settings.SetValue(value.Key, value.Value);
		}

		// General: the layout's override; Bands: the band's override.
		static void Design(UltraGridLayout layout)
		{
			layout.Override.AllowDelete = DefaultableBoolean.False;
			layout.Bands[0].Override.AllowUpdate = DefaultableBoolean.False;
		}

		/// <summary>
		/// True only when each mark matches its flag; after a reset of General alone, AllowDelete
		/// is back to default while the band keeps AllowUpdate False, so HasDesign(layout, false,
		/// true) holds.
		/// </summary>
		static bool HasDesign(UltraGridLayout layout, bool general, bool bands)
		{
			return (layout.Override.AllowDelete == DefaultableBoolean.False) == general
				&& (layout.Bands[0].Override.AllowUpdate == DefaultableBoolean.False) == bands;
		}

		[Fact]
		public void ResetsTheChosenCategoriesOfTheDisplayLayout()
		{
			using (var p = new PageOnForm())
			{
				Design(p.Grid.DisplayLayout);
				p.Pick(p.Source, LayoutSource.DisplayLayout);
				p.Categories(PropertyCategories.General);
				// Reset asks for confirmation and then shows a second box; Perform answers Yes to
				// both and returns their captions in order.
				Assert.Equal(new[] { "Confirm Reset Layout", "Reset Layout" }, p.Perform());
				Assert.True(HasDesign(p.Grid.DisplayLayout, false, true));
				// The reset raises DirtyStateChanged once.
				Assert.Equal(1, p.Dirtied);
			}
		}

		[Fact]
		public void CopiesTheDisplayLayoutIntoANewEntryOfTheLayoutsCollection()
		{
			using (var p = new PageOnForm())
			{
				Design(p.Grid.DisplayLayout);
				p.Tabs.Tabs["CopyLayout"].Selected = true;
				p.Pick(p.Source, LayoutSource.DisplayLayout);
				p.Pick(p.Dest, LayoutSource.LayoutsCollection, "Saved");
				p.Categories(PropertyCategories.Bands);
				Assert.Equal(new[] { "Confirm Copy Layout", "Copy Layout" }, p.Perform());
				// Only Bands was copied, so the new entry has the band's mark but not the
				// layout's.
				Assert.True(HasDesign(p.Grid.Layouts["Saved"], false, true));
			}
		}

		[Fact]
		public void CopiesALayoutToANewFileAndBack()
		{
			string file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
			try
			{
				using (var p = new PageOnForm())
				{
					Design(p.Grid.DisplayLayout);
					p.Tabs.Tabs["CopyLayout"].Selected = true;
					p.Pick(p.Source, LayoutSource.DisplayLayout);
					p.Pick(p.Dest, LayoutSource.LayoutFile, file);
					Assert.Equal(new[] { "Confirm Copy Layout", "Copy Layout" }, p.Perform());
					// Copying to a file that does not exist yet creates it.
					Assert.True(File.Exists(file));
					// The grid keeps its own layout.
					Assert.True(HasDesign(p.Grid.DisplayLayout, true, true));

					// Reset clears both marks, so reading the file back is what restores them.
					p.Grid.DisplayLayout.Reset();
					p.Pick(p.Dest, LayoutSource.DisplayLayout);
					p.Pick(p.Source, LayoutSource.LayoutFile, file);
					Assert.Equal(new[] { "Confirm Copy Layout", "Copy Layout" }, p.Perform());
					Assert.True(HasDesign(p.Grid.DisplayLayout, true, true));

					// Into the existing file: a shorter layout leaves none of the old bytes behind.
					p.Grid.DisplayLayout.Reset();
					p.Pick(p.Source, LayoutSource.DisplayLayout);
					p.Pick(p.Dest, LayoutSource.LayoutFile, file);
					Assert.Equal(new[] { "Confirm Copy Layout", "Copy Layout" }, p.Perform());
					// Load throws if the file is not well-formed XML, which leftover bytes from
					// the longer layout written earlier would cause.
					new XmlDocument().Load(file);
				}
			}
			finally
			{
				File.Delete(file);
			}
		}

		[Fact]
		public void WarnsOfAMissingSourceFile()
		{
			using (var p = new PageOnForm())
			{
				p.Pick(p.Source, LayoutSource.LayoutFile, Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()));
				// After the confirmation, a missing source file produces an error box instead of a
				// result.
				Assert.Equal(new[] { "Confirm Reset Layout", "Source Layout Error" }, p.Perform());
			}
		}

		[Fact]
		public void BringsBackTheSplitterAndTabAtTheNextStart()
		{
			using (var p = new PageOnForm())
			{
				PageOnForm.Field<Splitter>(p.Page, "splitterMain").SplitPosition = 120;
				p.Tabs.Tabs["CopyLayout"].Selected = true;
				// Settings are saved here explicitly; the second PageOnForm reads them back when
				// it is created.
				p.Page.SaveSettingsToRegistry();
			}
			using (var p = new PageOnForm())
			{
				Assert.Equal(120, PageOnForm.Field<Splitter>(p.Page, "splitterMain").SplitPosition);
				Assert.Equal("CopyLayout", p.Tabs.SelectedTab.Key);
			}
		}

		[Fact]
		public void SelectsTheCheckedCategoriesAndLeavesOutTheRest()
		{
			using (var p = new PageOnForm())
			{
				// Both methods are private, so they are reached by reflection.
				MethodInfo selected = p.Page.GetType().GetMethod("GetSelectedPropertyCategories", BindingFlags.NonPublic | BindingFlags.Instance);
				MethodInfo unselected = p.Page.GetType().GetMethod("GetUnselectedPropertyCategories", BindingFlags.NonPublic | BindingFlags.Instance);
				p.Categories(PropertyCategories.General, PropertyCategories.Bands);
				var cats = (PropertyCategories)selected.Invoke(p.Page, null);
				Assert.Equal(PropertyCategories.General | PropertyCategories.Bands, cats);
				// Unselected gives the listed categories that are not in cats.
				Assert.Equal(PropertyCategories.AppearanceCollection | PropertyCategories.SortedColumns, unselected.Invoke(p.Page, new object[] { cats }));
				// Every listed category checked counts as All.
				p.Categories(PropertyCategories.AppearanceCollection, PropertyCategories.SortedColumns);
				Assert.Equal(PropertyCategories.All, selected.Invoke(p.Page, null));
			}
		}

		[Fact]
		public void EnablesTheActionOnlyWhenTheEntryIsComplete()
		{
			using (var p = new PageOnForm())
			{
				Assert.False(p.Action.Enabled);
				p.Pick(p.Source, LayoutSource.DisplayLayout);
				Assert.True(p.Action.Enabled);
				// With All unchecked and nothing checked in the list, the action has no categories
				// to work on.
				p.Categories();
				Assert.False(p.Action.Enabled);
				p.Categories(PropertyCategories.General);
				Assert.True(p.Action.Enabled);

				p.Tabs.Tabs["CopyLayout"].Selected = true;
				// Copy needs a destination as well, and none is picked yet.
				Assert.False(p.Action.Enabled);
				// The display layout can't be both source and destination: picking it on one side takes it from the other.
				p.Pick(p.Dest, LayoutSource.DisplayLayout);
				Assert.Equal(LayoutSource.None, p.Source.SelectedLayoutSourceOption);
				Assert.False(p.Action.Enabled);
				// An empty entry name does not complete the source.
				p.Pick(p.Source, LayoutSource.LayoutsCollection, "");
				Assert.False(p.Action.Enabled);
				p.Grid.Layouts.Add(new UltraGridLayout("Saved"));
				p.Source.ResetUserModifiableFields();
				p.Pick(p.Source, LayoutSource.LayoutsCollection, "Saved");
				Assert.True(p.Action.Enabled);
			}
		}
	}
}
