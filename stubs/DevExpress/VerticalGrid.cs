// Stand-in for DevExpress.XtraTab and DevExpress.XtraVerticalGrid (DevExpress WinForms): tab pages on a TabControl,
// and a property grid whose category and editor rows come from the selected object's properties and edit them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraVerticalGrid.Rows;

namespace DevExpress.XtraTab
{
    public class XtraTabPage : TabPage { }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        public XtraTabPage SelectedTabPage
        {
            get => SelectedTab as XtraTabPage;
            set => SelectedTab = value;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraVerticalGrid.Events
{
    public delegate void CellValueChangedEventHandler(object sender, EventArgs e);
}

namespace DevExpress.XtraVerticalGrid.Rows
{
    public class VGridRows : IEnumerable<BaseRow>
    {
        private readonly List<BaseRow> rows = new List<BaseRow>();

        public BaseRow this[int index] => rows[index];
        internal void Add(BaseRow row) => rows.Add(row);
        public IEnumerator<BaseRow> GetEnumerator() => rows.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => rows.GetEnumerator();
    }

    public class RowProperties
    {
        private RepositoryItem _rowEdit;
        internal event Action RowEditChanged;

        internal RowProperties(string fieldName, string caption)
        {
            FieldName = fieldName;
            Caption = caption;
        }

        public string FieldName { get; }
        public string Caption { get; }

        public RepositoryItem RowEdit
        {
            get => _rowEdit;
            set
            {
                _rowEdit = value;
                RowEditChanged?.Invoke();
            }
        }
    }

    public abstract class BaseRow
    {
        protected BaseRow(string fieldName, string caption) => Properties = new RowProperties(fieldName, caption);

        public RowProperties Properties { get; }
        public VGridRows ChildRows { get; } = new VGridRows();
    }

    public class CategoryRow : BaseRow
    {
        public CategoryRow(string caption) : base("", caption) { }
    }

    public class EditorRow : BaseRow
    {
        public EditorRow(string fieldName, string caption) : base(fieldName, caption) { }
    }
}

namespace DevExpress.XtraVerticalGrid
{
    public class PropertyGridControl : Control, ISupportInitialize
    {
        private readonly TableLayoutPanel table = new TableLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, ColumnCount = 2 };
        private readonly Dictionary<EditorRow, Action> refreshers = new Dictionary<EditorRow, Action>();
        private object _selectedObject;

        public PropertyGridControl() => Controls.Add(table);

        public VGridRows Rows { get; private set; } = new VGridRows();

        public object SelectedObject
        {
            get => _selectedObject;
            set
            {
                _selectedObject = value;
                Rows = new VGridRows();
                refreshers.Clear();
                table.Controls.Clear();
                if (value == null) return;
                var categories = new Dictionary<string, CategoryRow>();
                // Takes every public property by reflection in metadata-token order, so properties
                // marked [Browsable(false)] still get rows here, whereas DevExpress builds rows
                // from the object's property descriptors and hides those.
                foreach (PropertyInfo property in value.GetType().GetProperties().OrderBy(p => p.MetadataToken))
                {
                    string category = property.GetCustomAttribute<CategoryAttribute>()?.Category ?? "Misc";
                    if (!categories.TryGetValue(category, out CategoryRow categoryRow))
                    {
                        categories[category] = categoryRow = new CategoryRow(category);
                        Rows.Add(categoryRow);
                    }
                    // A DisplayNameAttribute is ignored here, though DevExpress takes captions
                    // from the property descriptor's display name, which honours it.
                    string caption = property.GetCustomAttribute<DisplayAttribute>()?.GetName() ?? property.Name;
                    categoryRow.ChildRows.Add(new EditorRow(property.Name, caption));
                }
                foreach (BaseRow categoryRow in Rows)
                {
                    var header = new Label { Text = categoryRow.Properties.Caption, AutoSize = true, Font = new Font(Font, FontStyle.Bold) };
                    table.Controls.Add(header);
                    table.SetColumnSpan(header, 2);
                    foreach (EditorRow row in categoryRow.ChildRows)
                    {
                        table.Controls.Add(new Label { Text = row.Properties.Caption, AutoSize = true });
                        var host = new Panel { Height = 24, Dock = DockStyle.Fill };
                        table.Controls.Add(host);
                        BuildEditor(row, host);
                        row.Properties.RowEditChanged += () => BuildEditor(row, host);
                    }
                }
            }
        }

        public object GetCellValue(EditorRow row) => _selectedObject?.GetType().GetProperty(row.Properties.FieldName)?.GetValue(_selectedObject);

        public void SetCellValue(EditorRow row, object value)
        {
            PropertyInfo property = _selectedObject.GetType().GetProperty(row.Properties.FieldName);
            property.SetValue(_selectedObject, value == null ? null : TypeDescriptor.GetConverter(property.PropertyType).ConvertFrom(null, null, value.ToString()));
            RefreshEditors();
        }

        private void BuildEditor(EditorRow row, Panel host)
        {
            host.Controls.Clear();
            Action refresh;
            if (row.Properties.RowEdit is RepositoryItemLookUpEdit lookUp)
            {
                var box = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
                object[] items = lookUp.List.ToArray();
                box.Items.AddRange(items.Select(i => (object)(RepositoryItemLookUpEdit.Member(i, lookUp.DisplayMember)?.ToString() ?? "")).ToArray());
                refresh = () => box.SelectedIndex = Array.IndexOf(items, lookUp.GetDataSourceRowByKeyValue(GetCellValue(row)));
                box.SelectionChangeCommitted += (s, e) => SetCellValue(row, RepositoryItemLookUpEdit.Member(items[box.SelectedIndex], lookUp.ValueMember));
                host.Controls.Add(box);
            }
            else
            {
                var box = new TextBox { Dock = DockStyle.Fill };
                refresh = () => box.Text = GetCellValue(row)?.ToString() ?? "";
                box.Validated += (s, e) => SetCellValue(row, box.Text);
                host.Controls.Add(box);
            }
            refreshers[row] = refresh;
            refresh();
        }

        private void RefreshEditors()
        {
            foreach (Action refresh in refreshers.Values) refresh();
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (Visible) RefreshEditors();
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
