// Stands in for Infragistics' Windows Forms controls: the tab control of
// Infragistics.Win.UltraWinTabControl: a plain TabControl strip shows the tabs, the selected
// tab's page control shows below it, and the shared controls move onto that page.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public delegate void SelectedTabChangedEventHandler(object sender, SelectedTabChangedEventArgs e);

    /// <summary>
    /// This stub's event data carries no tab, unlike Infragistics, whose
    /// SelectedTabChangedEventArgs gives the newly and previously selected tabs.
    /// </summary>
    public class SelectedTabChangedEventArgs : EventArgs
    {
    }

    public class UltraTabPageControl : Panel
    {
    }

    public class UltraTabSharedControlsPage : Panel
    {
    }

    public class UltraTab
    {
        internal UltraTabControl Control;

        public string Key { get; set; }
        /// <summary>
        /// Changing Text after the tab is added leaves the strip caption unchanged in this stub,
        /// unlike Infragistics, which shows the new text.
        /// </summary>
        public string Text { get; set; }
        public UltraTabPageControl TabPage { get; set; }
        public int Index => Control?.Tabs.IndexOf(this) ?? -1;

        public bool Selected
        {
            get => Control != null && Control.SelectedTab == this;
            set { if (value && Control != null) Control.SelectedTab = this; }
        }
    }

    /// <summary>
    /// Only insertions reach the strip and panel in this stub: removing or clearing tabs leaves
    /// their strip pages and page controls in place, unlike Infragistics.
    /// </summary>
    public class UltraTabsCollection : Collection<UltraTab>
    {
        readonly UltraTabControl control;

        internal UltraTabsCollection(UltraTabControl control)
        {
            this.control = control;
        }

        public UltraTab this[string key] => this.First(t => t.Key == key);

        public void AddRange(UltraTab[] tabs)
        {
            foreach (UltraTab t in tabs) Add(t);
        }

        protected override void InsertItem(int index, UltraTab tab)
        {
            base.InsertItem(index, tab);
            tab.Control = control;
            if (tab.TabPage != null)
            {
                control.Controls.Add(tab.TabPage);
                tab.TabPage.Dock = DockStyle.Fill;
                tab.TabPage.Visible = index == 0;
                control.Strip.SendToBack();
            }
            control.Adding = true;
            control.Strip.TabPages.Insert(index, new TabPage(tab.Text));
            control.Adding = false;
        }
    }

    public class UltraTabControl : Panel, ISupportInitialize
    {
        internal readonly TabControl Strip = new TabControl { Dock = DockStyle.Top, Height = 24 };
        UltraTabSharedControlsPage sharedPage;
        UltraTab selected;
        internal bool Adding;

        public UltraTabControl()
        {
            Tabs = new UltraTabsCollection(this);
            Controls.Add(Strip);
            Strip.SelectedIndexChanged += (s, e) =>
            {
                if (!Adding && Strip.SelectedIndex >= 0) SelectedTab = Tabs[Strip.SelectedIndex];
            };
        }

        public UltraTabsCollection Tabs { get; }
        public List<Control> SharedControls { get; } = new List<Control>();

        public UltraTabSharedControlsPage SharedControlsPage
        {
            get => sharedPage;
            set
            {
                sharedPage = value;
                if (value != null) value.Visible = false;
            }
        }

        /// <summary>The selected tab; none until one is selected, though the first page shows.</summary>
        public UltraTab SelectedTab
        {
            get => selected;
            set
            {
                if (value == selected) return;
                selected = value;
                if (value != null)
                {
                    Strip.SelectedIndex = value.Index;
                    foreach (UltraTab t in Tabs)
                        if (t.TabPage != null) t.TabPage.Visible = t == value;
                    PerformLayout();
                    ShowSharedControls(value);
                }
                SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs());
            }
        }

        public event SelectedTabChangedEventHandler SelectedTabChanged;

        void ShowSharedControls(UltraTab tab)
        {
            if (tab?.TabPage == null) return;
            foreach (Control c in SharedControls) tab.TabPage.Controls.Add(c);
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => ShowSharedControls(selected ?? Tabs.FirstOrDefault());
    }
}
