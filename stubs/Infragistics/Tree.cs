// Stands in for Infragistics' Windows Forms controls: the tree of Infragistics.Win.UltraWinTree,
// a plain TreeView whose nodes carry a key.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(UltraTreeNode node)
        {
            TreeNode = node;
        }

        public UltraTreeNode TreeNode { get; }
    }

    public class CancelableNodeEventArgs : CancelEventArgs
    {
        public CancelableNodeEventArgs(UltraTreeNode node)
        {
            TreeNode = node;
        }

        public UltraTreeNode TreeNode { get; }
    }

    public class SelectEventArgs : EventArgs
    {
        public SelectEventArgs(SelectedNodesCollection newSelections)
        {
            NewSelections = newSelections;
        }

        public SelectedNodesCollection NewSelections { get; }
    }

    public class BeforeSelectEventArgs : CancelEventArgs
    {
        public BeforeSelectEventArgs(SelectedNodesCollection newSelections)
        {
            NewSelections = newSelections;
        }

        public SelectedNodesCollection NewSelections { get; }
    }

    /// <summary>
    /// Holds at most one node here: the WinForms tree's selected node, if it is an UltraTreeNode.
    /// Infragistics' UltraTree can select several nodes when its selection type allows it, so its
    /// collection may hold more.
    /// </summary>
    public class SelectedNodesCollection : ReadOnlyCollection<UltraTreeNode>
    {
        internal SelectedNodesCollection(TreeNode node) : base(node is UltraTreeNode n ? new[] { n } : new UltraTreeNode[0])
        {
        }
    }

    public class Override
    {
        readonly UltraTree tree;
        DefaultableBoolean labelEdit;

        internal Override(UltraTree tree)
        {
            this.tree = tree;
        }

        public DefaultableBoolean LabelEdit
        {
            get => labelEdit;
            set
            {
                labelEdit = value;
                tree.View.LabelEdit = value == DefaultableBoolean.True;
            }
        }
    }

    public class UltraTree : UserControl, ISupportInitialize
    {
        internal readonly TreeView View = new TreeView { Dock = DockStyle.Fill, HideSelection = false };
        internal bool Quiet;

        public UltraTree()
        {
            Controls.Add(View);
            Nodes = new TreeNodesCollection(View.Nodes, this);
            Override = new Override(this);
            View.BeforeSelect += (s, e) =>
            {
                if (Quiet) return;
                var a = new BeforeSelectEventArgs(new SelectedNodesCollection(e.Node));
                BeforeSelect?.Invoke(this, a);
                e.Cancel = a.Cancel;
            };
            View.AfterSelect += (s, e) => { if (!Quiet) RaiseAfterSelect(); };
            View.BeforeLabelEdit += (s, e) =>
            {
                var a = new CancelableNodeEventArgs(e.Node as UltraTreeNode);
                BeforeLabelEdit?.Invoke(this, a);
                e.CancelEdit = a.Cancel;
            };
            View.AfterLabelEdit += (s, e) =>
            {
                if (e.Label == null || e.CancelEdit) return;
                e.Node.Text = e.Label;
                AfterLabelEdit?.Invoke(this, new NodeEventArgs(e.Node as UltraTreeNode));
            };
            View.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.F2 && View.LabelEdit && View.SelectedNode != null) View.SelectedNode.BeginEdit();
            };
        }

        public TreeNodesCollection Nodes { get; }
        public Override Override { get; }
        public SelectedNodesCollection SelectedNodes => new SelectedNodesCollection(View.SelectedNode?.TreeView == null ? null : View.SelectedNode);

        public UltraTreeNode ActiveNode
        {
            get => View.SelectedNode as UltraTreeNode;
            set => View.SelectedNode = value;
        }

        public event EventHandler<BeforeSelectEventArgs> BeforeSelect;
        public event EventHandler<SelectEventArgs> AfterSelect;
        public event EventHandler<CancelableNodeEventArgs> BeforeLabelEdit;
        public event EventHandler<NodeEventArgs> AfterLabelEdit;

        public void ExpandAll() => View.ExpandAll();

        internal void RaiseAfterSelect() => AfterSelect?.Invoke(this, new SelectEventArgs(SelectedNodes));

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>
    /// Derives from the WinForms TreeNode here, so every TreeNode member can also be reached on it,
    /// and Key is the TreeNode's Name. Infragistics' UltraTreeNode is not a TreeNode.
    /// </summary>
    public class UltraTreeNode : TreeNode
    {
        public string Key
        {
            get => Name;
            set => Name = value;
        }

        public new TreeNodesCollection Nodes => new TreeNodesCollection(base.Nodes, null) { Owner = this };

        public UltraTreeNode RootNode
        {
            get
            {
                TreeNode n = this;
                while (n.Parent != null) n = n.Parent;
                return n as UltraTreeNode;
            }
        }

        public bool Expanded
        {
            get => IsExpanded;
            set { if (value) Expand(); else Collapse(); }
        }

        public bool Selected
        {
            get => IsSelected;
            set
            {
                if (TreeView == null) return;
                if (value) TreeView.SelectedNode = this;
                else if (IsSelected) TreeView.SelectedNode = null;
            }
        }
    }

    public class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        readonly TreeNodeCollection nodes;
        readonly UltraTree tree;
        internal UltraTreeNode Owner;

        internal TreeNodesCollection(TreeNodeCollection nodes, UltraTree tree)
        {
            this.nodes = nodes;
            this.tree = tree;
        }

        public int Count => nodes.Count;
        public UltraTreeNode this[int index] => (UltraTreeNode)nodes[index];

        public void Add(UltraTreeNode node) => nodes.Add(node);

        /// <summary>Removes every node; a selection that goes with them is reported as cleared.</summary>
        public void Clear()
        {
            UltraTree t = tree ?? Owner?.TreeView?.Parent as UltraTree;
            bool hadSelection = t != null && t.SelectedNodes.Count > 0;
            nodes.Clear();
            if (!hadSelection || t.SelectedNodes.Count > 0) return;
            t.Quiet = true;
            t.View.SelectedNode = null;
            t.Quiet = false;
            t.RaiseAfterSelect();
        }

        public IEnumerator<UltraTreeNode> GetEnumerator() => nodes.Cast<UltraTreeNode>().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
