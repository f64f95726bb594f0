// Stand-in for DevExpress's TreeList (no registry serves DevExpress): a Windows Forms TreeView whose nodes carry
// one value per column; the first column's value is the text shown. Focusing a node, by code or by a click,
// raises FocusedNodeChanged and AfterFocusNode.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(TreeListNode node) { Node = node; }
        public TreeListNode Node { get; }
    }
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);

    public class FocusedNodeChangedEventArgs : NodeEventArgs
    {
        public FocusedNodeChangedEventArgs(TreeListNode node) : base(node) { }
    }
    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);

    public class TreeListOptionsBehavior
    {
        public bool Editable { get; set; } = true;
    }

    public partial class TreeList : TreeView, ISupportInitialize
    {
        TreeListNode focused;
        bool settingFocus;
        int nextId;

        public TreeList()
        {
            HideSelection = false;
            Columns = new TreeListColumnCollection();
            Nodes = new TreeListNodes(this, null);
        }

        /// <summary>
        /// BeginInit and EndInit do nothing in this stub, whereas DevExpress's TreeList uses them
        /// to put off its initialization until EndInit is called.
        /// </summary>
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        public TreeListColumnCollection Columns { get; }
        public new TreeListNodes Nodes { get; }
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();

        public event NodeEventHandler AfterFocusNode;
        public event FocusedNodeChangedEventHandler FocusedNodeChanged;

        /// <summary>Adds a node with the given column values (an object[] or one value) under the parent, or at the root when it is null.</summary>
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode)
        {
            object[] values = nodeData as object[] ?? new[] { nodeData };
            var node = new TreeListNode(this, nextId++, values);
            (parentNode == null ? Nodes : parentNode.Nodes).Attach(node);
            node.TreeNode.EnsureVisible();
            return node;
        }

        public TreeListNode FindNodeByID(int id)
        {
            foreach (TreeListNode n in AllNodes(Nodes)) if (n.Id == id) return n;
            return null;
        }

        static IEnumerable<TreeListNode> AllNodes(TreeListNodes nodes)
        {
            foreach (TreeListNode n in nodes)
            {
                yield return n;
                foreach (TreeListNode c in AllNodes(n.Nodes)) yield return c;
            }
        }

        /// <summary>The node that has the focus; setting it selects the node and raises the focus events.</summary>
        public TreeListNode FocusedNode
        {
            get { return focused; }
            set
            {
                if (value == focused) return;
                focused = value;
                settingFocus = true;
                try { SelectedNode = value?.TreeNode; }
                finally { settingFocus = false; }
                FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(value));
                AfterFocusNode?.Invoke(this, new NodeEventArgs(value));
            }
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            if (!settingFocus && e.Node?.Tag is TreeListNode n) FocusedNode = n;
        }

        internal void NodesCleared(TreeListNodes nodes)
        {
            if (nodes == Nodes) nextId = 0;
            if (focused != null && !focused.IsInTree) FocusedNode = null;
        }

        internal void NodeRemoved(TreeListNode removed, TreeListNode parent)
        {
            if (focused == null || focused.IsInTree) return;
            FocusedNode = parent ?? (Nodes.Count > 0 ? Nodes[0] : null);
        }
    }
}

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumn
    {
        public string Caption { get; set; } = "";
        public string FieldName { get; set; } = "";
        public string Name { get; set; } = "";
        public int VisibleIndex { get; set; } = -1;
        public bool Visible { get { return VisibleIndex >= 0; } set { VisibleIndex = value ? Math.Max(VisibleIndex, 0) : -1; } }
        public int AbsoluteIndex { get; internal set; }
    }

    public class TreeListColumnCollection : CollectionBase
    {
        public TreeListColumn this[int index] => (TreeListColumn)List[index];
        /// <summary>
        /// Besides FieldName, this stub also matches a column by Name or Caption, taking the first
        /// match in column order; DevExpress's string indexer looks columns up by field name only.
        /// </summary>
        public TreeListColumn this[string fieldName]
        {
            get
            {
                foreach (TreeListColumn c in List) if (c.FieldName == fieldName || c.Name == fieldName || c.Caption == fieldName) return c;
                return null;
            }
        }
        public TreeListColumn Add()
        {
            var c = new TreeListColumn { AbsoluteIndex = List.Count };
            List.Add(c);
            return c;
        }
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    /// <summary>A node of the tree list: its column values, its place in the tree and the TreeNode that shows it.</summary>
    public class TreeListNode
    {
        readonly TreeList owner;
        readonly object[] values;

        internal TreeListNode(TreeList owner, int id, object[] values)
        {
            this.owner = owner;
            Id = id;
            this.values = values;
            TreeNode = new TreeNode(Convert.ToString(values.Length > 0 ? values[0] : "")) { Tag = this };
            Nodes = new TreeListNodes(owner, this);
        }

        internal TreeNode TreeNode { get; }
        internal bool IsInTree => TreeNode.TreeView != null;
        public int Id { get; }
        public TreeListNodes Nodes { get; }
        public TreeListNode ParentNode { get; internal set; }
        public TreeList TreeList => owner;

        /// <summary>Whether the node is the focused (selected) one.</summary>
        public bool Selected => owner.FocusedNode == this;

        public object this[int columnIndex] => columnIndex < values.Length ? values[columnIndex] : null;

        public object GetValue(int columnIndex) { return this[columnIndex]; }

        public void SetValue(int columnIndex, object value)
        {
            if (columnIndex >= values.Length) return;
            values[columnIndex] = value;
            if (columnIndex == 0) TreeNode.Text = Convert.ToString(value);
        }

        public string GetDisplayText(int columnIndex) { return Convert.ToString(this[columnIndex]); }

        /// <summary>The text of the column named by its field name, name or caption.</summary>
        public string GetDisplayText(string column)
        {
            var c = owner.Columns[column];
            return c == null ? "" : GetDisplayText(c.AbsoluteIndex);
        }
    }

    public class TreeListNodes : IEnumerable
    {
        readonly TreeList owner;
        readonly TreeListNode parent;
        readonly List<TreeListNode> list = new List<TreeListNode>();

        internal TreeListNodes(TreeList owner, TreeListNode parent) { this.owner = owner; this.parent = parent; }

        TreeNodeCollection Shown => parent == null ? ((TreeView)owner).Nodes : parent.TreeNode.Nodes;

        public int Count => list.Count;
        public TreeListNode this[int index] => list[index];
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        internal void Attach(TreeListNode node)
        {
            node.ParentNode = parent;
            list.Add(node);
            Shown.Add(node.TreeNode);
            parent?.TreeNode.Expand();
        }

        public void Clear()
        {
            list.Clear();
            Shown.Clear();
            owner.NodesCleared(this);
        }

        /// <summary>Takes the node out of the tree, from whichever level it stands on.</summary>
        public void Remove(TreeListNode node)
        {
            if (node == null) return;
            TreeListNodes home = node.ParentNode == null ? owner.Nodes : node.ParentNode.Nodes;
            if (!home.list.Remove(node)) return;
            node.TreeNode.Remove();
            owner.NodeRemoved(node, node.ParentNode);
        }
    }
}
