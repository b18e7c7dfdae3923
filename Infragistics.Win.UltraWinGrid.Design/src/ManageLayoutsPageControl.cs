/*
 * Hosts a two-tab page in the grid designer that either resets or copies an UltraGridLayout,
 * limited to the property categories the user checks. A source picker and a destination picker
 * choose each layout from the grid's DisplayLayout, its Layouts collection or a layout file, and
 * the action button is enabled only when the needed pickers report complete entry and at least one
 * category applies. Choosing a tab sets the layoutAction field, which decides whether the button
 * click goes to ResetLayout or CopyLayout. Picker changes are cross-checked so that the source and
 * destination never both use the grid's DisplayLayout. The splitter position and selected tab are
 * read from the current user's registry on Load and written back by SaveSettingsToRegistry.
 */
#region Using directives

using System;
using System.IO;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

using Infragistics;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinTree;
using Infragistics.Win.UltraWinTabControl;
using Microsoft.Win32;

#endregion

namespace Infragistics.Win.UltraWinGrid.Design
{
	/// <summary>
	/// Summary description for ManageLayoutsPageControl.
	/// </summary>
	internal class ManageLayoutsPageControl : System.Windows.Forms.UserControl
	{
		private Infragistics.Win.UltraWinTabControl.UltraTabControl tabManageLayouts;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl ultraTabPageControl5;
		private System.Windows.Forms.Label label3;
		private Infragistics.Win.Misc.UltraButton cmdPerformLayoutAction;
		private Infragistics.Win.UltraWinEditors.UltraCheckEditor chAllPropertyCategories;
		private System.Windows.Forms.CheckedListBox liCategories;
		private Infragistics.Win.UltraWinTabControl.UltraTabPageControl ultraTabPageControl19;
		/// <summary>
		/// Both tabs use this shared page for the pickers, category list and action button, so
		/// switching tabs changes only labels, the destination picker's visibility and the current
		/// action.
		/// </summary>
		private Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage ultraTabSharedControlsPage3;
		private System.Windows.Forms.Panel pnlManageLayoutsMain;
		private System.Windows.Forms.Panel pnlManageLayoutsRight;
		private Infragistics.Win.UltraLabelEx lblDestLayout;
		private LayoutPickerControl destLayoutPicker;
		private System.Windows.Forms.Panel pnlManageLayoutsLeft;
		private LayoutPickerControl sourceLayoutPicker;
		private Infragistics.Win.UltraLabelEx lblSourceLayout;
		private System.Windows.Forms.Splitter splitterMain;
		private Infragistics.Win.UltraLabelEx lblPropertyCategories;
		/// <summary>
		/// Registry key name for saving the settings for the Manage Layouts page
		/// </summary>
		private static readonly string MANAGELAYOUTS_REG_KEY = UltraGridDesignerDialog.DESIGNER_REG_KEY + "\\ManageLayoutsPage";

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Grid whose DisplayLayout and Layouts collection the pickers offer, and to whose Layouts
		/// a newly named destination layout is added after a copy.
		/// </summary>
		private UltraGridBase grid = null;
		/// <summary>
		/// Re-entrancy guard for LayoutSourceChanged, which changes the other picker's option and
		/// so would otherwise be called again by that picker's event.
		/// </summary>
		private bool inLayoutSourceChangedEvent = false;

		/// <summary>
		/// Event that notifies the external world that a layout has been dirtied...
		/// </summary>
		public event EventHandler DirtyStateChanged;
		/// <summary>
		/// Starts as Reset to match the Reset Layout tab that the constructor selects.
		/// </summary>
		private LayoutAction layoutAction = LayoutAction.Reset;

		/// <summary>
		/// The category list is filled from the PropertyCategories enum, skipping the name "All"
		/// (compared case-insensitively) because the separate All Categories box stands for it. The
		/// pickers are initialized with true for the source and false for the destination. Checking
		/// the All box last makes every category the default selection, and its CheckedChanged
		/// handler then disables the list.
		/// </summary>
		internal ManageLayoutsPageControl(UltraGridBase grid)
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			this.grid = grid;
			Type t = typeof(PropertyCategories);
			string[] names = Enum.GetNames(t);
			this.liCategories.Items.Clear();
			foreach (string name in names)
			{
				if (string.Compare("All", name, true) != 0)
				{
					object val = Enum.Parse(t, name);
					this.liCategories.Items.Add(val);
				}
			}
			this.sourceLayoutPicker.Initialize(this.grid, true);
			this.destLayoutPicker.Initialize(this.grid, false);
			this.tabManageLayouts.Tabs["ResetLayout"].Selected = true;
			this.chAllPropertyCategories.Checked = true;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
 
		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
			Infragistics.Win.UltraWinTabControl.UltraTab ultraTab6 = new Infragistics.Win.UltraWinTabControl.UltraTab();
			Infragistics.Win.UltraWinTabControl.UltraTab ultraTab7 = new Infragistics.Win.UltraWinTabControl.UltraTab();
			this.ultraTabPageControl5 = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
			this.pnlManageLayoutsMain = new System.Windows.Forms.Panel();
			this.pnlManageLayoutsRight = new System.Windows.Forms.Panel();
			this.lblDestLayout = new Infragistics.Win.UltraLabelEx();
			this.destLayoutPicker = new Infragistics.Win.UltraWinGrid.Design.LayoutPickerControl();
			this.splitterMain = new System.Windows.Forms.Splitter();
			this.pnlManageLayoutsLeft = new System.Windows.Forms.Panel();
			this.sourceLayoutPicker = new Infragistics.Win.UltraWinGrid.Design.LayoutPickerControl();
			this.lblSourceLayout = new Infragistics.Win.UltraLabelEx();
			this.label3 = new System.Windows.Forms.Label();
			this.cmdPerformLayoutAction = new Infragistics.Win.Misc.UltraButton();
			this.chAllPropertyCategories = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
			this.liCategories = new System.Windows.Forms.CheckedListBox();
			this.lblPropertyCategories = new Infragistics.Win.UltraLabelEx();
			this.ultraTabPageControl19 = new Infragistics.Win.UltraWinTabControl.UltraTabPageControl();
			this.tabManageLayouts = new Infragistics.Win.UltraWinTabControl.UltraTabControl();
			this.ultraTabSharedControlsPage3 = new Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage();
			this.ultraTabPageControl5.SuspendLayout();
			this.pnlManageLayoutsMain.SuspendLayout();
			this.pnlManageLayoutsRight.SuspendLayout();
			this.pnlManageLayoutsLeft.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.tabManageLayouts)).BeginInit();
			this.tabManageLayouts.SuspendLayout();
			this.ultraTabSharedControlsPage3.SuspendLayout();
			this.SuspendLayout();
			// 
			// ultraTabPageControl5
			// 
			this.ultraTabPageControl5.Controls.AddRange(new System.Windows.Forms.Control[] {
																								this.pnlManageLayoutsMain,
																								this.label3,
																								this.cmdPerformLayoutAction,
																								this.chAllPropertyCategories,
																								this.liCategories,
																								this.lblPropertyCategories});
			this.ultraTabPageControl5.Location = new System.Drawing.Point(1, 23);
			this.ultraTabPageControl5.Name = "ultraTabPageControl5";
			this.ultraTabPageControl5.Size = new System.Drawing.Size(556, 366);
			// 
			// pnlManageLayoutsMain
			// 
			this.pnlManageLayoutsMain.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.pnlManageLayoutsMain.BackColor = System.Drawing.Color.Transparent;
			this.pnlManageLayoutsMain.Controls.AddRange(new System.Windows.Forms.Control[] {
																								this.pnlManageLayoutsRight,
																								this.splitterMain,
																								this.pnlManageLayoutsLeft});
			this.pnlManageLayoutsMain.Location = new System.Drawing.Point(168, 16);
			this.pnlManageLayoutsMain.Name = "pnlManageLayoutsMain";
			this.pnlManageLayoutsMain.Size = new System.Drawing.Size(376, 296);
			this.pnlManageLayoutsMain.TabIndex = 12;
			// 
			// pnlManageLayoutsRight
			// 
			this.pnlManageLayoutsRight.Controls.AddRange(new System.Windows.Forms.Control[] {
																								 this.lblDestLayout,
																								 this.destLayoutPicker});
			this.pnlManageLayoutsRight.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlManageLayoutsRight.Location = new System.Drawing.Point(182, 0);
			this.pnlManageLayoutsRight.Name = "pnlManageLayoutsRight";
			this.pnlManageLayoutsRight.Size = new System.Drawing.Size(194, 296);
			this.pnlManageLayoutsRight.TabIndex = 2;
			// 
			// lblDestLayout
			// 
			this.lblDestLayout.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance1.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark;
			appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
			appearance1.ForeColor = System.Drawing.Color.White;
			appearance1.TextVAlign = Infragistics.Win.VAlign.Middle;
			this.lblDestLayout.Appearance = appearance1;
			this.lblDestLayout.Name = "lblDestLayout";
			this.lblDestLayout.Padding = new System.Drawing.Size(3, 0);
			this.lblDestLayout.Size = new System.Drawing.Size(194, 16);
			this.lblDestLayout.Style = Infragistics.Win.UltraLabelExStyle.Office2003OutlookNavPaneGroupHeader;
			this.lblDestLayout.TabIndex = 0;
			this.lblDestLayout.Text = "Destination Layout";
			// 
			// destLayoutPicker
			// 
			this.destLayoutPicker.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.destLayoutPicker.BackColor = System.Drawing.SystemColors.ControlLight;
			this.destLayoutPicker.Location = new System.Drawing.Point(0, 24);
			this.destLayoutPicker.Name = "destLayoutPicker";
			this.destLayoutPicker.Size = new System.Drawing.Size(194, 272);
			this.destLayoutPicker.TabIndex = 1;
			this.destLayoutPicker.DirtyStateChanged += new System.EventHandler(this.layoutPicker_DirtyStateChanged);
			this.destLayoutPicker.SelectedLayoutSourceChanged += new System.EventHandler(this.LayoutSourceChanged);
			// 
			// splitterMain
			// 
			this.splitterMain.BackColor = System.Drawing.Color.WhiteSmoke;
			this.splitterMain.Location = new System.Drawing.Point(176, 0);
			this.splitterMain.Name = "splitterMain";
			this.splitterMain.Size = new System.Drawing.Size(6, 296);
			this.splitterMain.TabIndex = 1;
			this.splitterMain.TabStop = false;
			// 
			// pnlManageLayoutsLeft
			// 
			this.pnlManageLayoutsLeft.Controls.AddRange(new System.Windows.Forms.Control[] {
																								this.sourceLayoutPicker,
																								this.lblSourceLayout});
			this.pnlManageLayoutsLeft.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnlManageLayoutsLeft.Name = "pnlManageLayoutsLeft";
			this.pnlManageLayoutsLeft.Size = new System.Drawing.Size(176, 296);
			this.pnlManageLayoutsLeft.TabIndex = 0;
			// 
			// sourceLayoutPicker
			// 
			this.sourceLayoutPicker.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.sourceLayoutPicker.BackColor = System.Drawing.SystemColors.ControlLight;
			this.sourceLayoutPicker.Location = new System.Drawing.Point(0, 24);
			this.sourceLayoutPicker.Name = "sourceLayoutPicker";
			this.sourceLayoutPicker.Size = new System.Drawing.Size(176, 272);
			this.sourceLayoutPicker.TabIndex = 1;
			this.sourceLayoutPicker.DirtyStateChanged += new System.EventHandler(this.layoutPicker_DirtyStateChanged);
			this.sourceLayoutPicker.SelectedLayoutSourceChanged += new System.EventHandler(this.LayoutSourceChanged);
			// 
			// lblSourceLayout
			// 
			this.lblSourceLayout.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance2.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark;
			appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
			appearance2.ForeColor = System.Drawing.Color.White;
			appearance2.TextVAlign = Infragistics.Win.VAlign.Middle;
			this.lblSourceLayout.Appearance = appearance2;
			this.lblSourceLayout.Name = "lblSourceLayout";
			this.lblSourceLayout.Padding = new System.Drawing.Size(3, 0);
			this.lblSourceLayout.Size = new System.Drawing.Size(176, 16);
			this.lblSourceLayout.Style = Infragistics.Win.UltraLabelExStyle.Office2003OutlookNavPaneGroupHeader;
			this.lblSourceLayout.TabIndex = 0;
			this.lblSourceLayout.Text = "Source Layout";
			// 
			// label3
			// 
			this.label3.Anchor = (((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.label3.BackColor = System.Drawing.Color.Transparent;
			this.label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.label3.Location = new System.Drawing.Point(16, 328);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(528, 1);
			this.label3.TabIndex = 3;
			// 
			// cmdPerformLayoutAction
			// 
			this.cmdPerformLayoutAction.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.cmdPerformLayoutAction.Enabled = false;
			this.cmdPerformLayoutAction.Location = new System.Drawing.Point(360, 336);
			this.cmdPerformLayoutAction.Name = "cmdPerformLayoutAction";
			this.cmdPerformLayoutAction.Size = new System.Drawing.Size(184, 24);
			this.cmdPerformLayoutAction.TabIndex = 4;
			this.cmdPerformLayoutAction.Text = "Reset Layout";
			this.cmdPerformLayoutAction.Click += new System.EventHandler(this.cmdPerformLayoutAction_Click);
			// 
			// chAllPropertyCategories
			// 
			this.chAllPropertyCategories.BackColor = System.Drawing.Color.Transparent;
			this.chAllPropertyCategories.Location = new System.Drawing.Point(16, 40);
			this.chAllPropertyCategories.Name = "chAllPropertyCategories";
			this.chAllPropertyCategories.Size = new System.Drawing.Size(112, 16);
			this.chAllPropertyCategories.TabIndex = 1;
			this.chAllPropertyCategories.Text = "All Categories";
			this.chAllPropertyCategories.CheckedChanged += new System.EventHandler(this.chAllPropertyCategories_CheckedChanged);
			// 
			// liCategories
			// 
			this.liCategories.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left));
			this.liCategories.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.liCategories.CheckOnClick = true;
			this.liCategories.IntegralHeight = false;
			this.liCategories.Location = new System.Drawing.Point(16, 64);
			this.liCategories.Name = "liCategories";
			this.liCategories.Size = new System.Drawing.Size(136, 248);
			this.liCategories.TabIndex = 2;
			this.liCategories.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.liCategories_ItemCheck);
			// 
			// lblPropertyCategories
			// 
			appearance3.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark;
			appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
			appearance3.ForeColor = System.Drawing.Color.White;
			appearance3.TextVAlign = Infragistics.Win.VAlign.Middle;
			this.lblPropertyCategories.Appearance = appearance3;
			this.lblPropertyCategories.Location = new System.Drawing.Point(16, 16);
			this.lblPropertyCategories.Name = "lblPropertyCategories";
			this.lblPropertyCategories.Padding = new System.Drawing.Size(3, 0);
			this.lblPropertyCategories.Size = new System.Drawing.Size(136, 16);
			this.lblPropertyCategories.Style = Infragistics.Win.UltraLabelExStyle.Office2003OutlookNavPaneGroupHeader;
			this.lblPropertyCategories.TabIndex = 0;
			this.lblPropertyCategories.Text = "Categories";
			// 
			// ultraTabPageControl19
			// 
			this.ultraTabPageControl19.Location = new System.Drawing.Point(-10000, -10000);
			this.ultraTabPageControl19.Name = "ultraTabPageControl19";
			this.ultraTabPageControl19.Size = new System.Drawing.Size(556, 366);
			// 
			// tabManageLayouts
			// 
			this.tabManageLayouts.Controls.AddRange(new System.Windows.Forms.Control[] {
																							this.ultraTabSharedControlsPage3,
																							this.ultraTabPageControl5,
																							this.ultraTabPageControl19});
			this.tabManageLayouts.Dock = System.Windows.Forms.DockStyle.Right;
			this.tabManageLayouts.Name = "tabManageLayouts";
			this.tabManageLayouts.SharedControls.AddRange(new System.Windows.Forms.Control[] {
																								 this.pnlManageLayoutsMain,
																								 this.label3,
																								 this.cmdPerformLayoutAction,
																								 this.chAllPropertyCategories,
																								 this.liCategories,
																								 this.lblPropertyCategories});
			this.tabManageLayouts.SharedControlsPage = this.ultraTabSharedControlsPage3;
			this.tabManageLayouts.Size = new System.Drawing.Size(560, 392);
			this.tabManageLayouts.TabIndex = 0;
			ultraTab6.Key = "ResetLayout";
			ultraTab6.TabPage = this.ultraTabPageControl5;
			ultraTab6.Text = "Reset Layout";
			ultraTab7.Key = "CopyLayout";
			ultraTab7.TabPage = this.ultraTabPageControl19;
			ultraTab7.Text = "Copy Layout";
			this.tabManageLayouts.Tabs.AddRange(new Infragistics.Win.UltraWinTabControl.UltraTab[] {
																									   ultraTab6,
																									   ultraTab7});
			this.tabManageLayouts.SelectedTabChanged += new Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventHandler(this.tabManageLayouts_SelectedTabChanged);
			// 
			// ultraTabSharedControlsPage3
			// 
			this.ultraTabSharedControlsPage3.Controls.AddRange(new System.Windows.Forms.Control[] {
																									  this.pnlManageLayoutsMain,
																									  this.label3,
																									  this.cmdPerformLayoutAction,
																									  this.chAllPropertyCategories,
																									  this.liCategories,
																									  this.lblPropertyCategories});
			this.ultraTabSharedControlsPage3.Location = new System.Drawing.Point(-10000, -10000);
			this.ultraTabSharedControlsPage3.Name = "ultraTabSharedControlsPage3";
			this.ultraTabSharedControlsPage3.Size = new System.Drawing.Size(556, 366);
			// 
			// ManageLayoutsPageControl
			// 
			this.BackColor = System.Drawing.SystemColors.Window;
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.tabManageLayouts});
			this.DockPadding.Right = 8;
			this.Name = "ManageLayoutsPageControl";
			this.Size = new System.Drawing.Size(568, 392);
			this.Load += new System.EventHandler(this.ManageLayoutsPageControl_Load);
			this.ultraTabPageControl5.ResumeLayout(false);
			this.pnlManageLayoutsMain.ResumeLayout(false);
			this.pnlManageLayoutsRight.ResumeLayout(false);
			this.pnlManageLayoutsLeft.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.tabManageLayouts)).EndInit();
			this.tabManageLayouts.ResumeLayout(false);
			this.ultraTabSharedControlsPage3.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region Private properties

		/// <summary>
		/// True when the All box is checked, or when every listed category is checked; for example,
		/// with every item in the list checked this returns true and GetSelectedPropertyCategories
		/// returns PropertyCategories.All instead of OR-ing them.
		/// </summary>
		private bool IsSavingAllCategories
		{
			get
			{
				return this.chAllPropertyCategories.Checked
					|| this.liCategories.Items.Count == this.liCategories.CheckedItems.Count;
			}
		}
		private bool LayoutActionIsCopy
		{
			get
			{
				return this.layoutAction == LayoutAction.Copy;
			}
		}
		private bool LayoutActionIsReset
		{
			get
			{
				return this.layoutAction == LayoutAction.Reset;
			}
		}
		#endregion

		#region Private methods

		/// <summary>
		/// Each stored value is read with the control's current value as its default, so a missing
		/// entry leaves the layout as designed. CreateSubKey opens the key or creates it if absent.
		/// The tab index is used only if it is below the tab count, so a stored value of 2 with two
		/// tabs is ignored.
		/// </summary>
		private void ApplySettingsFromRegistry()
		{
			RegistryKey theKey = null;
			try
			{
				theKey = Registry.CurrentUser.CreateSubKey(MANAGELAYOUTS_REG_KEY);
				if (theKey != null)
				{
					int val = Convert.ToInt32( theKey.GetValue("SplitterMainPosition", this.splitterMain.SplitPosition) );
					this.splitterMain.SplitPosition = val;
					val = Convert.ToInt32( theKey.GetValue("SelectedTab", this.tabManageLayouts.SelectedTab.Index) );
					if (val < this.tabManageLayouts.Tabs.Count)
						this.tabManageLayouts.SelectedTab = this.tabManageLayouts.Tabs[val];
				}
			}
			finally
			{
				if (theKey != null)
					theKey.Close();
			}
		}
		/// <summary>
		/// Copies layout info from the sourceLayout to the destLayout adhering to user preferences...
		/// </summary>
		/// <param name="sourceLayout">Source layout</param>
		/// <param name="destLayout">Destination layout</param>
		private void CopyLayout(UltraGridLayout sourceLayout, UltraGridLayout destLayout)
		{
			FileStream destStream = null, sourceStream = null;
			PropertyCategories selCategories = this.GetSelectedPropertyCategories();
			PropertyCategories unselCategories = this.GetUnselectedPropertyCategories(selCategories);
			try
			{
				switch (destLayoutPicker.SelectedLayoutSourceOption)
				{
					// for the Grid and Layout collection options we can directly CopyFrom the source stream... 
					case LayoutSource.DisplayLayout:
					case LayoutSource.LayoutsCollection:
                        bool createdLayout = false;
                        // A LayoutsCollection destination with no existing layout gets a new
                        // layout named by the picker's entry, and it is added to grid.Layouts only
                        // after CopyFrom succeeds, so a failed copy adds nothing.
                        if (null == destLayout &&
                             destLayoutPicker.SelectedLayoutSourceOption == LayoutSource.LayoutsCollection)
                        {
                            destLayout = new UltraGridLayout(this.destLayoutPicker.SelectedLayoutCollectionEntryName);
                            createdLayout = true;
                        }

							// Resetting first means the categories that are not copied are left at
							// their defaults rather than keeping the destination's old values.
							if (destLayoutPicker.ResetDestinationLayout)
								destLayout.Reset();

							try
							{
								destLayout.CopyFrom(sourceLayout, selCategories);
                                if (createdLayout)
                                {
                                    this.grid.Layouts.Add(destLayout);
                                }
							}
							catch(Exception ex)
							{
								MessageBox.Show(this.FindForm(), "Error '" + ex.Message + "' while copying layout", "Layout Copy Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
								return;
							}

						// notify subscribers that we've dirtied the destination layout...
						this.DirtyStateChanged(this, EventArgs.Empty);
						break;

					// in the copy to file case we need to make a copy of the stream and in the case of reseting destination layout
					// perform the reset on original stream...
					case LayoutSource.LayoutFile:
						UltraGridLayout tempLayout = null;
						try
						{
							// An existing file is opened for exclusive read/write; passing false
							// means a missing file shows no message and is created below instead.
							if (this.EnsureFileExists(destLayoutPicker.SelectedFilename, false))
							{
								try
								{
									destStream = File.Open(destLayoutPicker.SelectedFilename, FileMode.Open, FileAccess.ReadWrite, FileShare.None);
								}
								catch (Exception ex)
								{
									MessageBox.Show(this.FindForm(), "Error '" + ex.Message + "' while opening destination Layout file", "Destination Layout File Open Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
									return;
								}

								// Write from the start of the existing file, truncated so a shorter layout
								// leaves none of the old file's bytes at the end.
								destStream.Position = 0;
								destStream.SetLength(0);
								// if this is a reset, simply save the src layout to outputstream
								if (destLayoutPicker.ResetDestinationLayout)
								{
									// With ResetDestinationLayout the file gets a plain clone of
									// the source, and since Save below uses PropertyCategories.All
									// every category of the source is written, not only the
									// checked ones.
									tempLayout = sourceLayout.Clone();
								}
								else
								{
									// otherwise clone the layout, copy from src to clone and save the clone to stream...
									tempLayout = destLayout.Clone();
									tempLayout.CopyFrom(sourceLayout, selCategories);
								}
							}
							// if we didn't find the destination file create it and since this is a new file we always perform a reset...
							else
							{
								try
								{
									// CreateNew fails if the file appeared since the existence
									// check, and that failure takes the error path. A new file
									// always receives a full clone of the source, whatever
									// categories are checked.
									destStream = File.Open(destLayoutPicker.SelectedFilename, FileMode.CreateNew, FileAccess.Write, FileShare.None);
									tempLayout = sourceLayout.Clone();
								}
								catch (Exception ex)
								{
									MessageBox.Show(this.FindForm(), "Error '" + ex.Message + "' while creating destination Layout file", "Destination Layout File Creation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
									return;
								}
							}
							// tempLayout is disposed in the finally below whether or not Save
							// succeeds.
							tempLayout.Save(destStream, PropertyCategories.All);
						}
						finally
						{
							if (tempLayout != null)
							{
								tempLayout.Dispose();
								tempLayout = null;
							}
						}
						break;
				}
			}
			finally
			{
				if (destStream != null)
				{
					destStream.Close();
					destStream = null;
				}

				if (sourceStream != null)
				{
					sourceStream.Close();
					sourceStream = null;
				}
			}

			MessageBox.Show(this.FindForm(), "Layout successfully copied!", "Copy Layout", MessageBoxButtons.OK, MessageBoxIcon.Information);
			this.sourceLayoutPicker.ResetUserModifiableFields();
			this.destLayoutPicker.ResetUserModifiableFields();
		}

		/// <summary>
		/// Returns true when the file exists; otherwise returns false, warning the user only when
		/// asked to, as the reset path does for its source file.
		/// </summary>
		private bool EnsureFileExists(string fileName, bool displayMessageIfNotFound)
		{
			if (File.Exists(fileName))
				return true;

			if (displayMessageIfNotFound)
				MessageBox.Show(this.FindForm(), "The source file for the requested Layout action does not exist!", "Source File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
			
			return false;
		}
		/// <summary>
		/// Returns null rather than throwing when the stream does not hold a loadable layout, so
		/// callers must check for null.
		/// </summary>
		private UltraGridLayout GetLayoutFromFileStream(FileStream fs)
		{
			UltraGridLayout refLayout = new UltraGridLayout();
			try
			{
				refLayout.Load(fs);
			}
			catch (Exception)
			{
				return null;
			}
			return refLayout;
		}

		/// <summary>
		/// Builds a flag value by OR-ing each checked enum item; when every category applies it
		/// returns PropertyCategories.All directly.
		/// </summary>
		private PropertyCategories GetSelectedPropertyCategories()
		{
			if (this.IsSavingAllCategories)
				return PropertyCategories.All;

			PropertyCategories pcs = (PropertyCategories)0;
			foreach (object objPC in this.liCategories.CheckedItems)
			{
				pcs |= ((PropertyCategories)objPC);
			}
			return pcs;
		}

		/// <summary>
		/// Collects every enum value that shares no bit with the selection. A value overlapping any
		/// selected bit, such as a combined value that includes a selected category, is left out,
		/// so only categories wholly outside the selection remain.
		/// </summary>
		private PropertyCategories GetUnselectedPropertyCategories(PropertyCategories selectedPropertyCategories)
		{
			PropertyCategories pcs = (PropertyCategories)0;
			Type t = typeof(PropertyCategories);
			string[] names = Enum.GetNames(t);
			foreach (string name in names)
			{
				object val = Enum.Parse(t, name);
				PropertyCategories pc = (PropertyCategories)val;
				if ((pc & selectedPropertyCategories) == 0)
				{
					pcs |= pc;
				}
			}
			return pcs;
		}

		/// <summary>
		/// Resets only the checked categories by snapshotting the layout, resetting it entirely,
		/// then copying back just the unchecked categories from the snapshot. For example, with one
		/// category checked, every other category is restored from the clone and only that one
		/// stays at its defaults.
		/// </summary>
		private void ResetLayout(UltraGridLayout sourceLayout)
		{
			FileStream sourceStream=null;
            PropertyCategories selCategories = this.GetSelectedPropertyCategories();
            PropertyCategories unselCategories = this.GetUnselectedPropertyCategories(selCategories);
			try
			{
				switch (this.sourceLayoutPicker.SelectedLayoutSourceOption)
				{
					case LayoutSource.DisplayLayout:
					case LayoutSource.LayoutsCollection:
						// The snapshot is disposed in the finally whether the reset succeeds or
						// fails.
						UltraGridLayout tempLayout = null;
						try
						{
							
							tempLayout = sourceLayout.Clone();
							sourceLayout.Reset();
							sourceLayout.CopyFrom(tempLayout, unselCategories);

						}
						catch (Exception ex)
						{
							MessageBox.Show(this.FindForm(), "Error '" + ex.Message + "' while resetting Layout!", "Layout Reset Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
							return;
						}
						finally
						{
							if (tempLayout != null)
							{
								tempLayout.Dispose();
								tempLayout = null;
							}
						}
						
 						// notify subscribers that we've dirtied the Layout...				
						this.DirtyStateChanged(this, EventArgs.Empty);
						break;

					case LayoutSource.LayoutFile:
						// A missing source file shows a warning and stops before anything is
						// changed.
						if(!EnsureFileExists(this.sourceLayoutPicker.SelectedFilename, true))
							return;
						
						try
						{
							// The file is opened exclusively for read/write because the reset
							// layout is written back into the same file.
							sourceStream = File.Open(sourceLayoutPicker.SelectedFilename, FileMode.Open, FileAccess.ReadWrite, FileShare.None);
						}
						catch (Exception ex)
						{
							MessageBox.Show(this.FindForm(), "Error '" + ex.Message + "' while opening Layout file!", "Layout Reset Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
							return;
						}

						{
							UltraGridLayout destLayout = null;
							try
							{
								destLayout = sourceLayout.Clone();
								sourceLayout.Reset();
								sourceLayout.CopyFrom(destLayout, unselCategories);
								destLayout.Dispose();
								// Truncating before saving keeps old bytes from trailing a shorter
								// saved layout.
								sourceStream.SetLength(0);
								sourceLayout.Save(sourceStream);
							}
							catch (Exception ex)
							{
								MessageBox.Show(this.FindForm(), "Error '" + ex.Message + "' while resetting Layout in file!", "Layout Reset Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
								return;
							}
							finally
							{
								if (destLayout != null)
								{
									destLayout.Dispose();
									destLayout = null;
								}
							}
						}
						break;
				}
			}
			finally
			{
				if (sourceStream != null)
				{
					sourceStream.Close();
					sourceStream = null;
				}

			}

			// Only reached when no step returned early, so the message and picker reset follow a
			// successful reset only.
			MessageBox.Show(this.FindForm(), "Layout successfully reset!", "Reset Layout", MessageBoxButtons.OK, MessageBoxIcon.Information);
			this.sourceLayoutPicker.ResetUserModifiableFields();
		}

		/// <summary>
		/// Counterpart of ApplySettingsFromRegistry, writing the same two values under the same
		/// key; it is not called within this class.
		/// </summary>
		internal void SaveSettingsToRegistry()
		{
			RegistryKey theKey = null;
			try
			{
				theKey = Registry.CurrentUser.CreateSubKey(MANAGELAYOUTS_REG_KEY);
				if (theKey != null)
				{
					theKey.SetValue("SplitterMainPosition", this.splitterMain.SplitPosition);
					theKey.SetValue("SelectedTab", this.tabManageLayouts.SelectedTab.Index);
				}
			}
			finally
			{
				if (theKey != null)
					theKey.Close();
			}
		}
		/// <summary>
		/// Reset needs a complete source entry, Copy needs complete source and destination entries,
		/// and both need the All box checked or at least one category checked; any other action
		/// keeps the button disabled.
		/// </summary>
		private void SetPerformLayoutActionButtonEnabledStatus()
		{
			if (this.LayoutActionIsReset)
			{
				if (this.sourceLayoutPicker.IsDataEntryComplete && (this.chAllPropertyCategories.Checked || this.liCategories.CheckedIndices.Count > 0))
					this.cmdPerformLayoutAction.Enabled = true;
				else
					this.cmdPerformLayoutAction.Enabled = false;
			}
			else if (this.LayoutActionIsCopy)
			{
				if (this.sourceLayoutPicker.IsDataEntryComplete && this.destLayoutPicker.IsDataEntryComplete && (this.chAllPropertyCategories.Checked || this.liCategories.CheckedIndices.Count > 0))
					this.cmdPerformLayoutAction.Enabled = true;
				else
					this.cmdPerformLayoutAction.Enabled = false;
			}
			else
			{
				this.cmdPerformLayoutAction.Enabled = false;
			}
		}
		#endregion

		#region Event handlers

		private void ManageLayoutsPageControl_Load(object sender, System.EventArgs e)
		{
			this.ApplySettingsFromRegistry();
		}

		/// <summary>
		/// Checking All greys out the list so individual checks cannot conflict with it; the list's
		/// checks are kept and count again once All is cleared.
		/// </summary>
		private void chAllPropertyCategories_CheckedChanged(object sender, System.EventArgs e)
		{
			this.liCategories.Enabled = !chAllPropertyCategories.Checked;
			this.SetPerformLayoutActionButtonEnabledStatus();
		}

		/// <summary>
		/// The Reset tab hides the destination picker, clears a destination that was using
		/// DisplayLayout and makes DisplayLayout selectable again on the source, since with no
		/// destination there is no conflict. The button state is recomputed for the new action.
		/// </summary>
		private void tabManageLayouts_SelectedTabChanged(object sender, Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs e)
		{
			switch(this.tabManageLayouts.SelectedTab.Key)
			{
				case "ResetLayout":
					this.lblDestLayout.Visible = false;
					this.destLayoutPicker.Visible = false;
					this.cmdPerformLayoutAction.Text = "Reset Layout";
					this.lblPropertyCategories.Text = "Categories To Reset";
					this.lblSourceLayout.Text = "Layout To Reset";
					this.layoutAction = LayoutAction.Reset;
					if (this.destLayoutPicker.SelectedLayoutSourceOption == LayoutSource.DisplayLayout)
						this.destLayoutPicker.SelectedLayoutSourceOption = LayoutSource.None;
					this.sourceLayoutPicker.EnableLayoutSourceOption(LayoutSource.DisplayLayout);
					break;

				case "CopyLayout":
					this.lblDestLayout.Visible = true;
					this.destLayoutPicker.Visible = true;
					this.cmdPerformLayoutAction.Text = "Copy Layout";
					this.lblPropertyCategories.Text = "Categories To Copy";
					this.lblSourceLayout.Text = "Source Layout";
					this.layoutAction = LayoutAction.Copy;
					break;
			
			}
			this.SetPerformLayoutActionButtonEnabledStatus();
		}

		/// <summary>
		/// Keeps the grid's DisplayLayout on at most one side. When one picker selects
		/// DisplayLayout, the other picker loses that selection if it had it and has the option
		/// disabled; selecting anything else re-enables the option on the other side.
		/// </summary>
		private void LayoutSourceChanged(object sender, System.EventArgs e)
		{
			if (this.inLayoutSourceChangedEvent)
				return;

			try
			{
				this.inLayoutSourceChangedEvent = true;

				if (sender == this.sourceLayoutPicker)
				{
					if (this.sourceLayoutPicker.SelectedLayoutSourceOption == LayoutSource.DisplayLayout)
					{
						if (this.destLayoutPicker.SelectedLayoutSourceOption == this.sourceLayoutPicker.SelectedLayoutSourceOption)
							this.destLayoutPicker.SelectedLayoutSourceOption = LayoutSource.None;
						this.destLayoutPicker.DisableLayoutSourceOption(this.sourceLayoutPicker.SelectedLayoutSourceOption, true);
					}
					else
						this.destLayoutPicker.EnableLayoutSourceOption(LayoutSource.DisplayLayout);
				}
				else
				{
					if (this.destLayoutPicker.SelectedLayoutSourceOption == LayoutSource.DisplayLayout)
					{
						if (this.sourceLayoutPicker.SelectedLayoutSourceOption == this.destLayoutPicker.SelectedLayoutSourceOption)
							this.sourceLayoutPicker.SelectedLayoutSourceOption = LayoutSource.None;
						this.sourceLayoutPicker.DisableLayoutSourceOption(this.destLayoutPicker.SelectedLayoutSourceOption, true);
					}
					else
						this.sourceLayoutPicker.EnableLayoutSourceOption(LayoutSource.DisplayLayout);
				}
			}
			finally
			{
				this.inLayoutSourceChangedEvent = false;
			}
		}

		private void layoutPicker_DirtyStateChanged(object sender, System.EventArgs e)
		{
			this.SetPerformLayoutActionButtonEnabledStatus();
		}

		/// <summary>
		/// ItemCheck fires before CheckedIndices reflects the new check state, so the button update
		/// is deferred with BeginInvoke until the list has applied the change.
		/// </summary>
		private void liCategories_ItemCheck(object sender, System.Windows.Forms.ItemCheckEventArgs e)
		{
			this.BeginInvoke( new MethodInvoker(SetPerformLayoutActionButtonEnabledStatus));
		}

		/// <summary>
		/// Asks for confirmation, then takes the source layout from its picker and stops with a
		/// warning if there is none. Reset only needs the source; Copy also takes the destination
		/// layout, which may be null for a new Layouts collection entry.
		/// </summary>
		private void cmdPerformLayoutAction_Click(object sender, System.EventArgs e)
		{
			string caption = string.Empty, message = string.Empty;
			if (LayoutActionIsCopy)
			{
				caption = "Confirm Copy Layout";
				message = "Are you sure you want to copy the layout?";
			}
			else
			{
				caption = "Confirm Reset Layout";
				message = "Are you sure you want to reset the layout?";
			}

			DialogResult dr = MessageBox.Show(this.FindForm(), message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
			
			// Only an explicit No cancels; the Yes/No box returns no other result.
			if (DialogResult.No == dr)
				return;

			UltraGridLayout sourceLayout = this.sourceLayoutPicker.SelectedLayout;
			if (sourceLayout == null)
			{
				string errMesg = string.Empty;
				if (LayoutActionIsCopy)
					errMesg = "Can't copy layout - unable to establish source layout!";
				else
					errMesg = "Can't reset layout - unable to establish source layout!";
				MessageBox.Show(this.FindForm(), errMesg, "Source Layout Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				return;
			}
			// if we are resetting, we can return...
			if (LayoutActionIsReset)
			{
				this.ResetLayout(sourceLayout);
				return;
			}
			// otherwise we have to find out the dest layout and copy from src to dest...
			UltraGridLayout destLayout = this.destLayoutPicker.SelectedLayout;
			this.CopyLayout(sourceLayout, destLayout);
		}
		#endregion

	}

}
