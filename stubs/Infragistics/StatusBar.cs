// Stands in for Infragistics' Windows Forms controls: the status bar of
// Infragistics.Win.UltraWinStatusBar, a plain StatusStrip with one item per panel.
using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelStyle { Text, Button, Progress }
    public enum PanelSizingMode { Default, Automatic, Spring }

    public class PanelEventArgs : EventArgs
    {
        public PanelEventArgs(UltraStatusPanel panel)
        {
            Panel = panel;
        }

        public UltraStatusPanel Panel { get; }
    }

    public class UltraStatusBar : StatusStrip
    {
        public UltraStatusBar()
        {
            Panels = new PanelsCollection(this);
            ShowItemToolTips = true;
        }

        public PanelsCollection Panels { get; }

        public event EventHandler<PanelEventArgs> ButtonClick;

        internal void Rebuild()
        {
            Items.Clear();
            foreach (UltraStatusPanel p in Panels)
            {
                ToolStripItem item;
                if (p.Style == PanelStyle.Button) item = new ToolStripButton();
                else if (p.Style == PanelStyle.Progress) item = new ToolStripProgressBar();
                else item = new ToolStripStatusLabel { Spring = p.SizingMode == PanelSizingMode.Spring, TextAlign = System.Drawing.ContentAlignment.MiddleLeft };
                UltraStatusPanel panel = p;
                item.Click += (s, e) => { if (panel.Style == PanelStyle.Button) ButtonClick?.Invoke(this, new PanelEventArgs(panel)); };
                p.Item = item;
                Items.Add(item);
                p.Update();
            }
        }
    }

    public class PanelsCollection : Collection<UltraStatusPanel>
    {
        readonly UltraStatusBar bar;

        internal PanelsCollection(UltraStatusBar bar)
        {
            this.bar = bar;
        }

        public UltraStatusPanel this[string key] => this.First(p => p.Key == key);

        public void AddRange(UltraStatusPanel[] panels)
        {
            foreach (UltraStatusPanel p in panels) Items.Add(p);
            bar.Rebuild();
        }

        protected override void InsertItem(int index, UltraStatusPanel item)
        {
            base.InsertItem(index, item);
            bar.Rebuild();
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            bar.Rebuild();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            bar.Rebuild();
        }
    }

    public class UltraStatusPanel
    {
        Infragistics.Win.Appearance appearance;
        string text = "", toolTipText = "";
        bool enabled = true;
        internal ToolStripItem Item;

        public UltraStatusPanel()
        {
            ProgressBarInfo = new ProgressBarInfo(this);
        }

        public string Key { get; set; } = "";
        public PanelStyle Style { get; set; }
        public PanelSizingMode SizingMode { get; set; }
        public ProgressBarInfo ProgressBarInfo { get; }
        public string Text { get => text; set { text = value; Update(); } }
        public string ToolTipText { get => toolTipText; set { toolTipText = value; Update(); } }
        public bool Enabled { get => enabled; set { enabled = value; Update(); } }

        public Infragistics.Win.Appearance Appearance
        {
            get
            {
                if (appearance == null) Appearance = new Infragistics.Win.Appearance();
                return appearance;
            }
            set
            {
                if (appearance != null) appearance.Changed -= Update;
                appearance = value;
                if (appearance != null) appearance.Changed += Update;
                Update();
            }
        }

        internal void Update()
        {
            if (Item == null) return;
            Item.Enabled = enabled;
            Item.ToolTipText = toolTipText;
            if (Item is ToolStripProgressBar bar)
            {
                bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, ProgressBarInfo.Value));
                return;
            }
            Item.Text = text;
            // Only the appearance's image reaches the item in this stub; Infragistics also applies
            // the appearance's colours and font.
            Item.Image = appearance?.ImageValue;
        }
    }

    public class ProgressBarInfo
    {
        readonly UltraStatusPanel panel;
        int value;

        internal ProgressBarInfo(UltraStatusPanel panel)
        {
            this.panel = panel;
        }

        /// <summary>
        /// ShowLabel is only stored in this stub, so no text is drawn on the bar. Infragistics
        /// shows the progress as text when it is true.
        /// </summary>
        public bool ShowLabel { get; set; } = true;
        public int Value { get => value; set { this.value = value; panel.Update(); } }
    }
}
