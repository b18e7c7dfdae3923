using System;
using System.IO;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid.Design
{
	/// <summary>
	/// Picks a source or destination layout for the Manage Layouts page: the grid's display layout,
	/// an entry of the grid's layouts collection (by name), or a layout file.
	/// </summary>
	internal class LayoutPickerControl : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.RadioButton optDisplayLayout;
		private System.Windows.Forms.RadioButton optLayoutsCollection;
		private System.Windows.Forms.RadioButton optLayoutFile;
		private System.Windows.Forms.ComboBox cboLayoutCollectionEntry;
		private System.Windows.Forms.TextBox txtFilename;
		private System.Windows.Forms.Button cmdBrowse;
		private System.Windows.Forms.CheckBox chResetDestinationLayout;
		private UltraGridBase grid = null;
		private bool isSource = true;
		private LayoutSource selectedOption = LayoutSource.None;

		/// <summary>
		/// Raised when the chosen source option changes, by the user or through the property.
		/// </summary>
		public event EventHandler SelectedLayoutSourceChanged;

		/// <summary>
		/// Raised when anything the user can enter changes, so the page can check whether the entry is complete.
		/// </summary>
		public event EventHandler DirtyStateChanged;

		public LayoutPickerControl()
		{
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			this.optDisplayLayout = new System.Windows.Forms.RadioButton();
			this.optLayoutsCollection = new System.Windows.Forms.RadioButton();
			this.cboLayoutCollectionEntry = new System.Windows.Forms.ComboBox();
			this.optLayoutFile = new System.Windows.Forms.RadioButton();
			this.txtFilename = new System.Windows.Forms.TextBox();
			this.cmdBrowse = new System.Windows.Forms.Button();
			this.chResetDestinationLayout = new System.Windows.Forms.CheckBox();
			this.SuspendLayout();

			this.optDisplayLayout.Location = new System.Drawing.Point(8, 8);
			this.optDisplayLayout.Size = new System.Drawing.Size(160, 20);
			this.optDisplayLayout.Text = "Display Layout";
			this.optDisplayLayout.Tag = LayoutSource.DisplayLayout;

			this.optLayoutsCollection.Location = new System.Drawing.Point(8, 32);
			this.optLayoutsCollection.Size = new System.Drawing.Size(160, 20);
			this.optLayoutsCollection.Text = "Layouts Collection";
			this.optLayoutsCollection.Tag = LayoutSource.LayoutsCollection;

			this.cboLayoutCollectionEntry.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
			this.cboLayoutCollectionEntry.Location = new System.Drawing.Point(24, 56);
			this.cboLayoutCollectionEntry.Size = new System.Drawing.Size(144, 21);
			this.cboLayoutCollectionEntry.Name = "cboLayoutCollectionEntry";

			this.optLayoutFile.Location = new System.Drawing.Point(8, 88);
			this.optLayoutFile.Size = new System.Drawing.Size(160, 20);
			this.optLayoutFile.Text = "Layout File";
			this.optLayoutFile.Tag = LayoutSource.LayoutFile;

			this.txtFilename.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
			this.txtFilename.Location = new System.Drawing.Point(24, 112);
			this.txtFilename.Size = new System.Drawing.Size(112, 20);
			this.txtFilename.Name = "txtFilename";

			this.cmdBrowse.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
			this.cmdBrowse.Location = new System.Drawing.Point(140, 111);
			this.cmdBrowse.Size = new System.Drawing.Size(28, 22);
			this.cmdBrowse.Text = "...";
			this.cmdBrowse.Click += new System.EventHandler(this.cmdBrowse_Click);

			this.chResetDestinationLayout.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
			this.chResetDestinationLayout.Location = new System.Drawing.Point(8, 144);
			this.chResetDestinationLayout.Size = new System.Drawing.Size(160, 32);
			this.chResetDestinationLayout.Text = "Reset destination layout first";
			this.chResetDestinationLayout.Visible = false;

			foreach (RadioButton option in this.Options)
				option.CheckedChanged += new System.EventHandler(this.option_CheckedChanged);
			this.cboLayoutCollectionEntry.TextChanged += new System.EventHandler(this.field_Changed);
			this.cboLayoutCollectionEntry.SelectedIndexChanged += new System.EventHandler(this.field_Changed);
			this.txtFilename.TextChanged += new System.EventHandler(this.field_Changed);
			this.chResetDestinationLayout.CheckedChanged += new System.EventHandler(this.field_Changed);

			this.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.optDisplayLayout, this.optLayoutsCollection, this.cboLayoutCollectionEntry,
				this.optLayoutFile, this.txtFilename, this.cmdBrowse, this.chResetDestinationLayout});
			this.Name = "LayoutPickerControl";
			this.Size = new System.Drawing.Size(176, 272);
			this.ResumeLayout(false);
			this.EnableFields();
		}

		private RadioButton[] Options
		{
			get { return new RadioButton[] { this.optDisplayLayout, this.optLayoutsCollection, this.optLayoutFile }; }
		}

		/// <summary>
		/// Binds the picker to the grid. A source picks an existing collection entry; a destination may
		/// also name a new one, and offers to reset its layout before the copy.
		/// </summary>
		public void Initialize(UltraGridBase grid, bool isSource)
		{
			this.grid = grid;
			this.isSource = isSource;
			this.cboLayoutCollectionEntry.DropDownStyle = isSource ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
			this.chResetDestinationLayout.Visible = !isSource;
			this.FillLayoutCollectionEntries();
		}

		public LayoutSource SelectedLayoutSourceOption
		{
			get { return this.selectedOption; }
			set
			{
				if (this.selectedOption == value)
					return;
				this.selectedOption = value;
				foreach (RadioButton option in this.Options)
					option.Checked = (LayoutSource)option.Tag == value;
				this.EnableFields();
				if (this.SelectedLayoutSourceChanged != null)
					this.SelectedLayoutSourceChanged(this, EventArgs.Empty);
				this.OnDirtyStateChanged();
			}
		}

		public void EnableLayoutSourceOption(LayoutSource option)
		{
			RadioButton rb = this.GetOptionButton(option);
			if (rb != null)
				rb.Enabled = true;
		}

		/// <summary>
		/// Makes an option unavailable; with clearIfSelected a picker that had it chosen falls back to None.
		/// </summary>
		public void DisableLayoutSourceOption(LayoutSource option, bool clearIfSelected)
		{
			RadioButton rb = this.GetOptionButton(option);
			if (rb == null)
				return;
			if (clearIfSelected && this.selectedOption == option)
				this.SelectedLayoutSourceOption = LayoutSource.None;
			rb.Enabled = false;
		}

		public string SelectedLayoutCollectionEntryName
		{
			get { return this.cboLayoutCollectionEntry.Text.Trim(); }
		}

		public string SelectedFilename
		{
			get { return this.txtFilename.Text.Trim(); }
		}

		public bool ResetDestinationLayout
		{
			get { return !this.isSource && this.chResetDestinationLayout.Checked; }
		}

		/// <summary>
		/// The chosen layout: the grid's display layout, the named collection entry (null when there is
		/// no entry of that name yet), or a layout loaded from the file (null when it is missing or
		/// can't be loaded).
		/// </summary>
		public UltraGridLayout SelectedLayout
		{
			get
			{
				switch (this.selectedOption)
				{
					case LayoutSource.DisplayLayout:
						return this.grid.DisplayLayout;
					case LayoutSource.LayoutsCollection:
						return this.FindLayoutCollectionEntry(this.SelectedLayoutCollectionEntryName);
					case LayoutSource.LayoutFile:
						return this.LoadLayoutFile(this.SelectedFilename);
				}
				return null;
			}
		}

		/// <summary>
		/// True when the chosen option has all it needs: an entry name for the collection, a file name for a file.
		/// </summary>
		public bool IsDataEntryComplete
		{
			get
			{
				switch (this.selectedOption)
				{
					case LayoutSource.DisplayLayout:
						return this.grid != null;
					case LayoutSource.LayoutsCollection:
						return this.SelectedLayoutCollectionEntryName.Length > 0;
					case LayoutSource.LayoutFile:
						return this.SelectedFilename.Length > 0;
				}
				return false;
			}
		}

		/// <summary>
		/// Clears the entry name, the file name and the reset check box, and refills the entry list
		/// (a copy may have added an entry). The chosen option stays.
		/// </summary>
		public void ResetUserModifiableFields()
		{
			this.cboLayoutCollectionEntry.Text = string.Empty;
			this.FillLayoutCollectionEntries();
			this.txtFilename.Text = string.Empty;
			this.chResetDestinationLayout.Checked = false;
			this.OnDirtyStateChanged();
		}

		private RadioButton GetOptionButton(LayoutSource option)
		{
			foreach (RadioButton rb in this.Options)
				if ((LayoutSource)rb.Tag == option)
					return rb;
			return null;
		}

		private void FillLayoutCollectionEntries()
		{
			this.cboLayoutCollectionEntry.Items.Clear();
			if (this.grid == null)
				return;
			foreach (UltraGridLayout layout in this.grid.Layouts)
				this.cboLayoutCollectionEntry.Items.Add(layout.Key);
		}

		private UltraGridLayout FindLayoutCollectionEntry(string name)
		{
			foreach (UltraGridLayout layout in this.grid.Layouts)
				if (layout.Key == name)
					return layout;
			return null;
		}

		private UltraGridLayout LoadLayoutFile(string fileName)
		{
			if (!File.Exists(fileName))
				return null;
			UltraGridLayout layout = new UltraGridLayout();
			try
			{
				using (FileStream fs = File.OpenRead(fileName))
					layout.Load(fs);
			}
			catch (Exception)
			{
				layout.Dispose();
				return null;
			}
			return layout;
		}

		private void EnableFields()
		{
			this.cboLayoutCollectionEntry.Enabled = this.selectedOption == LayoutSource.LayoutsCollection;
			this.txtFilename.Enabled = this.cmdBrowse.Enabled = this.selectedOption == LayoutSource.LayoutFile;
		}

		private void OnDirtyStateChanged()
		{
			if (this.DirtyStateChanged != null)
				this.DirtyStateChanged(this, EventArgs.Empty);
		}

		private void option_CheckedChanged(object sender, System.EventArgs e)
		{
			RadioButton rb = (RadioButton)sender;
			if (rb.Checked)
				this.SelectedLayoutSourceOption = (LayoutSource)rb.Tag;
		}

		private void field_Changed(object sender, System.EventArgs e)
		{
			this.OnDirtyStateChanged();
		}

		private void cmdBrowse_Click(object sender, System.EventArgs e)
		{
			// A source must exist; a destination may be a new file or an existing one to copy into.
			FileDialog dlg = this.isSource ? (FileDialog)new OpenFileDialog() : new SaveFileDialog { OverwritePrompt = false };
			using (dlg)
			{
				dlg.Filter = "All files (*.*)|*.*";
				dlg.FileName = this.SelectedFilename;
				if (dlg.ShowDialog(this.FindForm()) == DialogResult.OK)
					this.txtFilename.Text = dlg.FileName;
			}
		}
	}
}
