// Stands in for Infragistics' Windows Forms controls: the explorer bar of
// Infragistics.Win.UltraWinExplorerBar, a plain tree of groups and their items.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum UltraExplorerBarStyle { Default, OutlookNavigationPane }

    public class ItemEventArgs : EventArgs
    {
        public ItemEventArgs(UltraExplorerBarItem item)
        {
            Item = item;
        }

        public UltraExplorerBarItem Item { get; }
    }

    public class UltraExplorerBar : TreeView, ISupportInitialize
    {
        public UltraExplorerBar()
        {
            Groups = new GroupsCollection(this);
            HideSelection = false;
            ShowLines = false;
            FullRowSelect = true;
        }

        public GroupsCollection Groups { get; }
        public bool NavigationAllowGroupReorder { get; set; }
        public bool ShowDefaultContextMenu { get; set; }
        public UltraExplorerBarStyle Style { get; set; }

        public event EventHandler<ItemEventArgs> ItemClick;

        internal void Rebuild()
        {
            BeginUpdate();
            Nodes.Clear();
            foreach (UltraExplorerBarGroup g in Groups)
            {
                TreeNode gn = Nodes.Add(g.Text);
                gn.NodeFont = new Font(Font, FontStyle.Bold);
                foreach (UltraExplorerBarItem item in g.Items) gn.Nodes.Add(new TreeNode(item.Text) { Tag = item });
                gn.Expand();
            }
            EndUpdate();
        }

        protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseClick(e);
            if (e.Button == MouseButtons.Left && e.Node.Tag is UltraExplorerBarItem item) ItemClick?.Invoke(this, new ItemEventArgs(item));
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A keyed list that redraws its explorer bar when it changes.</summary>
    public class BarCollection<T> : Collection<T>
    {
        internal Action Changed;

        public void AddRange(T[] items)
        {
            foreach (T item in items) Add(item);
        }

        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
    }

    public class GroupsCollection : BarCollection<UltraExplorerBarGroup>
    {
        readonly UltraExplorerBar bar;

        internal GroupsCollection(UltraExplorerBar bar)
        {
            this.bar = bar;
            Changed = bar.Rebuild;
        }

        public UltraExplorerBarGroup Add(string key, string text)
        {
            var g = new UltraExplorerBarGroup { Key = key, Text = text };
            Add(g);
            return g;
        }

        protected override void InsertItem(int index, UltraExplorerBarGroup item)
        {
            item.Items.Changed = bar.Rebuild;
            base.InsertItem(index, item);
        }
    }

    public class ItemsCollection : BarCollection<UltraExplorerBarItem>
    {
        public UltraExplorerBarItem Add(string key, string text)
        {
            var item = new UltraExplorerBarItem { Key = key, Text = text };
            Add(item);
            return item;
        }
    }

    public class UltraExplorerBarGroup
    {
        public string Key { get; set; }
        public string Text { get; set; }
        public ItemsCollection Items { get; } = new ItemsCollection();
    }

    public class UltraExplorerBarItem
    {
        public string Key { get; set; }
        public string Text { get; set; }
        public object Tag { get; set; }
    }
}
