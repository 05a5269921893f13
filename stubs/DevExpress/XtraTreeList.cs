// Stands in for DevExpress WinForms: DevExpress.XtraTreeList (TreeList, TreeListColumn, nodes and check boxes).
// Own code on System.Windows.Forms: a TreeView with check boxes whose nodes come from the DataSource rows
// (parent/child through KeyFieldName and ParentFieldName) or from AppendNode.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public enum NodeCheckBoxStyle { Default, None, Check, Radio }
    public enum DefaultNodeCheckBoxStyle { Default, Check, Radio }

    public class TreeListOptionsSelection { public bool MultiSelect { get; set; } public bool EnableAppearanceFocusedCell { get; set; } = true; }
    public class TreeListOptionsView
    {
        public DefaultNodeCheckBoxStyle CheckBoxStyle { get; set; }
        public NodeCheckBoxStyle RootCheckBoxStyle { get; set; }
        public bool ShowCheckBoxes { get; set; }
        public bool ShowIndicator { get; set; } = true;
    }
    public class TreeListOptionsBehavior { public bool Editable { get; set; } = true; public bool AllowRecursiveNodeChecking { get; set; } }

    public class CustomDrawNodeCellEventArgs : EventArgs
    {
        public TreeListNode Node { get; internal set; }
        public TreeListColumn Column { get; internal set; }
        public object CellValue { get; internal set; }
        public string CellText { get; set; }
        public Utils.AppearanceObject Appearance { get; } = new Utils.AppearanceObject();
        public bool Handled { get; set; }
    }
    public delegate void CustomDrawNodeCellEventHandler(object sender, CustomDrawNodeCellEventArgs e);

    public class NodeEventArgs : EventArgs { public NodeEventArgs(TreeListNode node) { Node = node; } public TreeListNode Node { get; } }
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);
    public class FocusedNodeChangedEventArgs : EventArgs
    {
        public FocusedNodeChangedEventArgs(TreeListNode oldNode, TreeListNode node) { OldNode = oldNode; Node = node; }
        public TreeListNode OldNode { get; } public TreeListNode Node { get; }
    }
    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);

    public class TreeList : UserControl, ISupportInitialize
    {
        internal readonly TreeView View;
        object _dataSource; IBindingList _boundList; int _unbound; int _nextId;
        public TreeList()
        {
            Columns = new TreeListColumnCollection(this);
            Nodes = new TreeListNodes(this, null);
            View = new TreeView { Dock = DockStyle.Fill, HideSelection = false, FullRowSelect = true };
            // Checking a node here never changes its children or its parent, even with
            // AllowRecursiveNodeChecking on. DevExpress then checks the child nodes and sets each
            // parent to checked, unchecked or indeterminate.
            View.AfterCheck += (s, e) => { if (e.Node.Tag is TreeListNode n) { n.CheckStateInternal = e.Node.Checked ? CheckState.Checked : CheckState.Unchecked; AfterCheckNode?.Invoke(this, new NodeEventArgs(n)); } };
            View.AfterSelect += (s, e) => { var old = _focused; _focused = e.Node?.Tag as TreeListNode; FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, _focused)); };
            Controls.Add(View);
        }
        TreeListNode _focused;
        public TreeListColumnCollection Columns { get; }
        public TreeListNodes Nodes { get; }
        public string KeyFieldName { get; set; } = "ID";
        public string ParentFieldName { get; set; } = "ParentID";
        public object RootValue { get; set; } = 0;
        public object MenuManager { get; set; }
        public TreeListOptionsSelection OptionsSelection { get; } = new TreeListOptionsSelection();
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public TreeListNode FocusedNode { get { return _focused; } set { View.SelectedNode = value?.ViewNode; } }
        public event CustomDrawNodeCellEventHandler CustomDrawNodeCell;
        public event NodeEventHandler AfterCheckNode;
        public event FocusedNodeChangedEventHandler FocusedNodeChanged;

        public object DataSource { get { return _dataSource; } set { _dataSource = value; RefreshDataSource(); } }
        public void BeginInit() { }
        public void EndInit() { Redraw(); }
        public void BeginUnboundLoad() { _unbound++; }
        public void EndUnboundLoad() { if (_unbound > 0) _unbound--; Redraw(); }
        public void BeginUpdate() { View.BeginUpdate(); }
        public void EndUpdate() { View.EndUpdate(); }

        /// <summary>Adds an unbound node with the given cell values under the parent node (id) given.</summary>
        public TreeListNode AppendNode(object nodeData, int parentNodeId, int imageIndex, int selectImageIndex, int stateImageIndex, CheckState checkState, NodeCheckBoxStyle checkBoxStyle, object tag)
        {
            var parent = FindNodeByID(parentNodeId);
            // The image indexes and the check box style are ignored in this stub, whereas
            // DevExpress shows the given images and check box kind for the node.
            var node = new TreeListNode(this, _nextId++, nodeData as object[] ?? new[] { nodeData }) { CheckStateInternal = checkState, Tag = tag };
            (parent == null ? Nodes : parent.Nodes).AddNode(node);
            if (_unbound == 0) Redraw();
            return node;
        }
        public TreeListNode AppendNode(object nodeData, int parentNodeId) { return AppendNode(nodeData, parentNodeId, -1, -1, -1, CheckState.Unchecked, NodeCheckBoxStyle.Default, null); }
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode) { return AppendNode(nodeData, parentNode == null ? -1 : parentNode.Id); }

        public TreeListNode FindNodeByID(int id) { return AllNodes().FirstOrDefault(n => n.Id == id); }
        public TreeListNode FindNodeByFieldValue(string fieldName, object value) { return AllNodes().FirstOrDefault(n => Equals(Convert.ToString(n.GetValue(fieldName)), Convert.ToString(value))); }
        internal IEnumerable<TreeListNode> AllNodes() { return Nodes.SelectMany(n => new[] { n }.Concat(n.Descendants())); }
        public List<TreeListNode> GetAllCheckedNodes() { return AllNodes().Where(n => n.Checked).ToList(); }
        public void CheckAll() { foreach (var n in AllNodes()) n.Checked = true; }
        public void UncheckAll() { foreach (var n in AllNodes()) n.Checked = false; }
        public void ExpandAll() { View.ExpandAll(); }
        public void CollapseAll() { View.CollapseAll(); }
        public void DeleteNode(TreeListNode node) { node?.Remove(); }

        /// <summary>Builds the nodes from the rows of the data source, again whenever its list changes; a row keeps its check.</summary>
        public void RefreshDataSource()
        {
            var checkedRows = new HashSet<object>(AllNodes().Where(n => n.Checked && n.DataItem != null).Select(n => RowOf(n.DataItem)));
            Nodes.ClearNodes();
            if (_boundList != null) _boundList.ListChanged -= List_ListChanged;
            _boundList = null;
            if (_dataSource == null) { Redraw(); return; }
            var list = DevExpress.Data.DataBinding.GetList(_dataSource, null);
            var props = DevExpress.Data.DataBinding.GetProperties(list);
            if (list == null) { Redraw(); return; }
            _boundList = list as IBindingList;
            if (_boundList != null) _boundList.ListChanged += List_ListChanged;
            var key = props.Find(KeyFieldName ?? "", true); var parentProp = props.Find(ParentFieldName ?? "", true);
            var byKey = new Dictionary<string, TreeListNode>();
            var made = new List<Tuple<TreeListNode, object>>();
            foreach (var item in list)
            {
                if (item is DataRowView drv && drv.Row.RowState == DataRowState.Deleted) continue;
                var node = new TreeListNode(this, _nextId++, null) { DataItem = item, Props = props, CheckStateInternal = checkedRows.Contains(RowOf(item)) ? CheckState.Checked : CheckState.Unchecked };
                made.Add(Tuple.Create(node, parentProp?.GetValue(item)));
                if (key != null) byKey[Convert.ToString(key.GetValue(item))] = node;
            }
            foreach (var m in made)
            {
                TreeListNode parent;
                // RootValue is never consulted. A row becomes a root here when its parent value is
                // null, DBNull or matches no key, whereas DevExpress uses RootValue to identify
                // root nodes.
                if (m.Item2 != null && !(m.Item2 is DBNull) && byKey.TryGetValue(Convert.ToString(m.Item2), out parent) && parent != m.Item1) parent.Nodes.AddNode(m.Item1);
                else Nodes.AddNode(m.Item1);
            }
            Redraw();
        }
        void List_ListChanged(object sender, ListChangedEventArgs e) { RefreshDataSource(); }
        static object RowOf(object item) { return item is DataRowView drv ? drv.Row : item; }

        internal string NodeText(TreeListNode n)
        {
            var cols = Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
            var parts = cols.Select(c =>
            {
                var v = n.GetValue(c);
                var text = v == null || v is DBNull ? "" : Convert.ToString(v);
                // Only CellText is read back from the event, so Appearance and Handled have no
                // effect. In DevExpress the handler can paint the cell itself, and Handled
                // suppresses the default painting.
                if (CustomDrawNodeCell != null) { var e = new CustomDrawNodeCellEventArgs { Node = n, Column = c, CellValue = v, CellText = text }; CustomDrawNodeCell(this, e); text = e.CellText; }
                return text;
            });
            // Visible columns are flattened into one line of text per node, so column widths,
            // formats and editors are not used. DevExpress lays the nodes out as a grid of cells
            // under column headers.
            return string.Join("   ", parts);
        }

        internal void Redraw()
        {
            if (_unbound > 0) return;
            View.BeginUpdate();
            View.Nodes.Clear();
            // A Radio style shows no radio buttons in this stub (only check boxes or none),
            // whereas DevExpress draws radio buttons for such nodes.
            View.CheckBoxes = OptionsView.CheckBoxStyle == DefaultNodeCheckBoxStyle.Check || OptionsView.RootCheckBoxStyle == NodeCheckBoxStyle.Check || OptionsView.ShowCheckBoxes;
            foreach (var n in Nodes) View.Nodes.Add(n.MakeViewNode());
            View.EndUpdate();
        }
    }
}

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumn : Component
    {
        int _visibleIndex = -1;
        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        string _caption;
        public string Caption { get { return string.IsNullOrEmpty(_caption) ? FieldName : _caption; } set { _caption = value; } }
        public bool Visible { get { return _visibleIndex >= 0; } set { if (value != Visible) _visibleIndex = value ? 0 : -1; } }
        public int VisibleIndex { get { return _visibleIndex; } set { _visibleIndex = value < 0 ? -1 : value; } }
        public int Width { get; set; } = 75;
        public int MinWidth { get; set; }
        public Utils.FormatInfo Format { get; } = new Utils.FormatInfo();
        public XtraEditors.Repository.RepositoryItem ColumnEdit { get; set; }
        public TreeList TreeList { get; internal set; }
        public int AbsoluteIndex { get { return TreeList == null ? -1 : TreeList.Columns.IndexOf(this); } }
    }
    public class TreeListColumnCollection : List<TreeListColumn>
    {
        readonly TreeList _owner;
        internal TreeListColumnCollection(TreeList owner) { _owner = owner; }
        public TreeListColumn this[string fieldName] { get { return this.FirstOrDefault(c => c.FieldName == fieldName); } }
        public new void Add(TreeListColumn c) { c.TreeList = _owner; base.Add(c); }
        public void AddRange(TreeListColumn[] columns) { foreach (var c in columns) Add(c); }
        public TreeListColumn AddField(string fieldName) { var c = new TreeListColumn { FieldName = fieldName }; Add(c); return c; }
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNode
    {
        readonly TreeList _tree; readonly object[] _data;
        internal TreeNode ViewNode; internal CheckState CheckStateInternal;
        internal object DataItem; internal PropertyDescriptorCollection Props;
        internal TreeListNode(TreeList tree, int id, object[] data) { _tree = tree; Id = id; _data = data; Nodes = new TreeListNodes(tree, this); }
        public int Id { get; }
        public object Tag { get; set; }
        public TreeList TreeList { get { return _tree; } }
        public TreeListNode ParentNode { get; internal set; }
        public TreeListNodes Nodes { get; }
        public bool HasChildren { get { return Nodes.Count > 0; } }
        public int Level { get { return ParentNode == null ? 0 : ParentNode.Level + 1; } }
        public bool Expanded { get { return ViewNode != null && ViewNode.IsExpanded; } set { if (ViewNode == null) return; if (value) ViewNode.Expand(); else ViewNode.Collapse(); } }
        /// <summary>
        /// An indeterminate state is stored, but the TreeView box shows it as unchecked because its
        /// check boxes have only two states. DevExpress shows it as a third check box state.
        /// </summary>
        public CheckState CheckState { get { return CheckStateInternal; } set { CheckStateInternal = value; if (ViewNode != null) ViewNode.Checked = value == CheckState.Checked; } }
        public bool Checked { get { return CheckStateInternal == CheckState.Checked; } set { CheckState = value ? CheckState.Checked : CheckState.Unchecked; } }
        public object this[object columnIdOrField] { get { return columnIdOrField is TreeListColumn c ? GetValue(c) : GetValue(Convert.ToString(columnIdOrField)); } set { SetValue(columnIdOrField, value); } }

        public object GetValue(TreeListColumn column)
        {
            if (column == null) return null;
            if (DataItem != null) return GetValue(column.FieldName);
            int i = _tree.Columns.IndexOf(column);
            return _data != null && i >= 0 && i < _data.Length ? _data[i] : null;
        }
        public object GetValue(string fieldName)
        {
            if (DataItem != null) { var p = Props?.Find(fieldName, true); return p?.GetValue(DataItem); }
            return GetValue(_tree.Columns[fieldName]);
        }
        public object GetValue(int columnIndex) { return columnIndex >= 0 && columnIndex < _tree.Columns.Count ? GetValue(_tree.Columns[columnIndex]) : null; }
        public string GetDisplayText(string fieldName) { return Convert.ToString(GetValue(fieldName)); }
        public void SetValue(object columnIdOrField, object value)
        {
            var col = columnIdOrField as TreeListColumn ?? _tree.Columns[Convert.ToString(columnIdOrField)];
            if (col == null) return;
            if (DataItem != null) { var p = Props?.Find(col.FieldName, true); p?.SetValue(DataItem, value ?? (DataItem is DataRowView ? DBNull.Value : null)); (DataItem as DataRowView)?.EndEdit(); }
            else { int i = _tree.Columns.IndexOf(col); if (_data != null && i >= 0 && i < _data.Length) _data[i] = value; }
            if (ViewNode != null) ViewNode.Text = _tree.NodeText(this);
        }

        internal IEnumerable<TreeListNode> Descendants() { return Nodes.SelectMany(n => new[] { n }.Concat(n.Descendants())); }
        internal TreeNode MakeViewNode()
        {
            ViewNode = new TreeNode(_tree.NodeText(this)) { Tag = this, Checked = Checked };
            foreach (var c in Nodes) ViewNode.Nodes.Add(c.MakeViewNode());
            return ViewNode;
        }

        /// <summary>Removes the node; a node bound to a data row deletes that row.</summary>
        public void Remove()
        {
            (ParentNode == null ? _tree.Nodes : ParentNode.Nodes).RemoveNode(this);
            if (DataItem is DataRowView drv) drv.Delete();
            else if (DataItem != null && DevExpress.Data.DataBinding.GetList(_tree.DataSource, null) is IList l && !l.IsFixedSize && !l.IsReadOnly) l.Remove(DataItem);
            ViewNode?.Remove();
        }
    }

    public class TreeListNodes : List<TreeListNode>
    {
        readonly TreeList _tree; readonly TreeListNode _parent;
        internal TreeListNodes(TreeList tree, TreeListNode parent) { _tree = tree; _parent = parent; }
        public TreeListNode FirstNode { get { return Count > 0 ? this[0] : null; } }
        public TreeListNode LastNode { get { return Count > 0 ? this[Count - 1] : null; } }
        internal void AddNode(TreeListNode n) { n.ParentNode = _parent; base.Add(n); }
        internal void RemoveNode(TreeListNode n) { base.Remove(n); }
        internal void ClearNodes() { base.Clear(); }
        public TreeListNode Add(object nodeData) { return _tree.AppendNode(nodeData, _parent); }
        public new void Remove(TreeListNode node) { node.Remove(); }
        public new void Clear() { foreach (var n in ToArray()) n.Remove(); }
    }
}
