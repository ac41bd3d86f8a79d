// Stand-in for DevExpress.XtraGrid (DevExpress WinForms): a GridControl showing its GridView in a read-only
// DataGridView, with bound, nested, unbound and expression columns, check-box row selection and the view events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public class GridControl : Control, ISupportInitialize
    {
        private object _dataSource;
        private BaseView _mainView;
        /// <summary>
        /// Rows are shown in a read-only DataGridView with no grouping or filtering, and
        /// OptionsBehavior.Editable is never read. A DevExpress GridControl draws its own grid and
        /// lets cells be edited by default.
        /// </summary>
        internal readonly DataGridView Grid = new DataGridView
        {
            Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false
        };

        public GridControl() => Controls.Add(Grid);

        public object DataSource
        {
            get => _dataSource;
            set
            {
                _dataSource = value;
                _mainView?.OnDataSourceChanged();
            }
        }

        public BaseView MainView
        {
            get => _mainView;
            set
            {
                _mainView = value;
                if (value != null) value.GridControl = this;
            }
        }

        public ItemCollection<BaseView> ViewCollection { get; } = new ItemCollection<BaseView>();
        public ItemCollection<RepositoryItem> RepositoryItems { get; } = new ItemCollection<RepositoryItem>();
        public IDXMenuManager MenuManager { get; set; }

        public void RefreshDataSource() => _mainView?.RefreshData();

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public bool ShowInCustomizationForm { get; set; } = true;
    }

    public class GridColumn : Component
    {
        private int _visibleIndex = -1;

        public string Name { get; set; }
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public int Width { get; set; } = 75;
        public UnboundColumnType UnboundType { get; set; }
        public string UnboundExpression { get; set; } = "";
        public RepositoryItem ColumnEdit { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();

        public int VisibleIndex
        {
            get => _visibleIndex;
            set => _visibleIndex = value;
        }

        public bool Visible
        {
            get => _visibleIndex >= 0;
            set
            {
                if (value != Visible) _visibleIndex = value ? int.MaxValue : -1;
            }
        }
    }

    public class GridColumnCollection : ItemCollection<GridColumn>
    {
        public GridColumn this[string fieldName] => this.FirstOrDefault(c => c.FieldName == fieldName);
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public abstract class BaseView : Component, ISupportInitialize
    {
        public GridControl GridControl { get; set; }
        public string Name { get; set; }

        internal abstract void OnDataSourceChanged();
        public abstract void RefreshData();

        public void BeginInit() { }
        public void EndInit() => RefreshData();
    }

    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);

    public class CustomColumnDataEventArgs : EventArgs
    {
        internal CustomColumnDataEventArgs(GridColumn column, object row)
        {
            Column = column;
            Row = row;
        }

        public GridColumn Column { get; }
        public object Row { get; }
        public object Value { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public class GridViewInfo { }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GridMultiSelectMode { RowSelect, CellSelect, CheckBoxRowSelect }

    public class GridOptionsBehavior
    {
        public bool Editable { get; set; } = true;
    }

    public class GridOptionsCustomization
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
    }

    public class GridOptionsFilter
    {
        public bool AllowColumnMRUFilterList { get; set; } = true;
    }

    public class GridOptionsMenu
    {
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool EnableGroupPanelMenu { get; set; } = true;
        public bool ShowAutoFilterRowItem { get; set; } = true;
        public bool ShowDateTimeGroupIntervalItems { get; set; } = true;
        public bool ShowGroupSortSummaryItems { get; set; } = true;
        public bool ShowSplitItem { get; set; } = true;
    }

    public class GridOptionsSelection
    {
        private readonly GridView view;
        private bool _multiSelect;
        private GridMultiSelectMode _multiSelectMode;

        internal GridOptionsSelection(GridView view) => this.view = view;

        /// <summary>
        /// This width is stored but never used, because the check-box column is always 30 pixels
        /// wide. DevExpress sizes its check-box selector column by this value.
        /// </summary>
        public int CheckBoxSelectorColumnWidth { get; set; }

        public bool MultiSelect
        {
            get => _multiSelect;
            set
            {
                _multiSelect = value;
                view.OnSelectionOptionsChanged();
            }
        }

        public GridMultiSelectMode MultiSelectMode
        {
            get => _multiSelectMode;
            set
            {
                _multiSelectMode = value;
                view.OnSelectionOptionsChanged();
            }
        }
    }

    /// <summary>
    /// Of the view options, this stub reads only ColumnAutoWidth. ShowGroupPanel and the other
    /// flags change nothing, and the Customization, Filter and Menu option objects are never read
    /// either. In DevExpress, ShowGroupPanel shows a group panel above the rows by default.
    /// </summary>
    public class GridOptionsView
    {
        public bool ColumnAutoWidth { get; set; } = true;
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowDetailButtons { get; set; } = true;
        public bool ShowGroupExpandCollapseButtons { get; set; } = true;
        public bool ShowGroupPanel { get; set; } = true;
    }

    public class GridViewAppearances
    {
        public AppearanceObject SelectedRow { get; } = new AppearanceObject { BackColor = SystemColors.Highlight, ForeColor = SystemColors.HighlightText };
    }

    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    public class RowStyleEventArgs : EventArgs
    {
        internal RowStyleEventArgs(int rowHandle, AppearanceObject appearance)
        {
            RowHandle = rowHandle;
            Appearance = appearance;
        }

        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
        public bool HighPriority { get; set; }
    }

    public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);

    public class CustomRowCellEditEventArgs : EventArgs
    {
        internal CustomRowCellEditEventArgs(int rowHandle, GridColumn column, RepositoryItem item)
        {
            RowHandle = rowHandle;
            Column = column;
            RepositoryItem = item;
        }

        public int RowHandle { get; }
        public GridColumn Column { get; }
        public RepositoryItem RepositoryItem { get; set; }
    }

    public delegate void RowIndicatorCustomDrawEventHandler(object sender, RowIndicatorCustomDrawEventArgs e);

    public class RowIndicatorCustomDrawEventArgs : EventArgs
    {
        internal RowIndicatorCustomDrawEventArgs(int rowHandle)
        {
            RowHandle = rowHandle;
            Info = new IndicatorObjectInfoArgs { IsRowIndicator = true };
        }

        public int RowHandle { get; }
        public IndicatorObjectInfoArgs Info { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class GridView : BaseView
    {
        private static readonly Regex IifPattern = new Regex(@"^\s*Iif\(\s*\[(\w+)\]\s*(>|=)\s*(0|'')\s*,\s*'([^']*)'\s*,\s*'([^']*)'\s*\)\s*$", RegexOptions.IgnoreCase);
        private readonly SortedSet<int> selected = new SortedSet<int>();
        private IList rows = new object[0];
        private GridControl grid;

        public GridView()
        {
            OptionsSelection = new GridOptionsSelection(this);
        }

        public GridColumnCollection Columns { get; } = new GridColumnCollection();
        public int IndicatorWidth { get; set; } = -1;
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsSelection OptionsSelection { get; }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridViewAppearances PaintAppearance { get; } = new GridViewAppearances();

        public event SelectionChangedEventHandler SelectionChanged;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event CustomRowCellEditEventHandler CustomRowCellEdit;
        public event RowStyleEventHandler RowStyle;
        public event RowIndicatorCustomDrawEventHandler CustomDrawRowIndicator;

        private bool CheckBoxes => OptionsSelection.MultiSelect && OptionsSelection.MultiSelectMode == GridMultiSelectMode.CheckBoxRowSelect;

        private List<GridColumn> VisibleColumns => Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();

        public int RowCount => rows.Count;

        public int FocusedRowHandle
        {
            get => grid?.Grid.CurrentRow?.Index ?? (rows.Count > 0 ? 0 : -1);
            set
            {
                if (grid != null && IsValid(value) && grid.Grid.Columns.Count > 0)
                    grid.Grid.CurrentCell = grid.Grid.Rows[value].Cells.Cast<DataGridViewCell>().First(c => c.Visible);
            }
        }

        private bool IsValid(int rowHandle) => rowHandle >= 0 && rowHandle < rows.Count;

        public object GetRow(int rowHandle) => IsValid(rowHandle) ? rows[rowHandle] : null;

        public object GetFocusedRow() => GetRow(FocusedRowHandle);

        public int[] GetSelectedRows()
        {
            if (OptionsSelection.MultiSelect) return selected.ToArray();
            return IsValid(FocusedRowHandle) ? new[] { FocusedRowHandle } : new int[0];
        }

        public bool IsRowSelected(int rowHandle) => GetSelectedRows().Contains(rowHandle);

        public void SelectRow(int rowHandle)
        {
            if (OptionsSelection.MultiSelect && IsValid(rowHandle) && selected.Add(rowHandle)) OnSelectionChanged(rowHandle);
        }

        public void UnselectRow(int rowHandle)
        {
            if (selected.Remove(rowHandle)) OnSelectionChanged(rowHandle);
        }

        public void SelectAll()
        {
            if (!OptionsSelection.MultiSelect) return;
            for (int i = 0; i < rows.Count; i++) selected.Add(i);
            OnSelectionChanged(-1);
        }

        public void ClearSelection()
        {
            selected.Clear();
            OnSelectionChanged(-1);
        }

        private void OnSelectionChanged(int rowHandle)
        {
            if (rowHandle >= 0) RenderRow(rowHandle);
            else RefreshData();
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs());
        }

        internal void OnSelectionOptionsChanged()
        {
            if (!OptionsSelection.MultiSelect) selected.Clear();
            RefreshData();
        }

        public object GetRowCellValue(int rowHandle, GridColumn column)
        {
            object row = GetRow(rowHandle);
            if (row == null) return null;
            string[] path = column.FieldName.Split('.');
            if (HasMember(row, path[0]))
                return path.Aggregate(row, Member);
            // Only Iif([Field] > 0, 'a', 'b') or Iif([Field] = '', 'a', 'b') is evaluated here,
            // and a field found on the row wins over any expression. DevExpress evaluates its full
            // criteria language for unbound columns.
            Match iif = IifPattern.Match(column.UnboundExpression);
            if (iif.Success)
            {
                object value = Member(row, iif.Groups[1].Value);
                bool test = iif.Groups[2].Value == ">" ? value != null && Convert.ToDecimal(value) > 0 : value is string s && s == "";
                return test ? iif.Groups[4].Value : iif.Groups[5].Value;
            }
            if (column.UnboundType == UnboundColumnType.Bound) return null;
            var e = new CustomColumnDataEventArgs(column, row);
            CustomUnboundColumnData?.Invoke(this, e);
            return e.Value;
        }

        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            object value = GetRowCellValue(rowHandle, column);
            var e = new CustomRowCellEditEventArgs(rowHandle, column, column.ColumnEdit);
            CustomRowCellEdit?.Invoke(this, e);
            return e.RepositoryItem != null ? e.RepositoryItem.GetDisplayText(value) : column.DisplayFormat.Format(value);
        }

        private static bool HasMember(object row, string name)
        {
            if (row is DataRowView view) return view.Row.Table.Columns.Contains(name);
            return row.GetType().GetProperty(name) != null;
        }

        private static object Member(object item, string name)
        {
            if (item == null) return null;
            if (item is DataRowView view)
                return view.Row.Table.Columns.Contains(name) && !(view[name] is DBNull) ? view[name] : null;
            return item.GetType().GetProperty(name)?.GetValue(item);
        }

        internal override void OnDataSourceChanged()
        {
            selected.Clear();
            RefreshData();
        }

        public override void RefreshData()
        {
            object source = GridControl?.DataSource;
            if (source is IListSource listSource) source = listSource.GetList();
            rows = source as IList ?? (source as IEnumerable)?.Cast<object>().ToList() ?? (IList)new object[0];
            selected.RemoveWhere(h => h >= rows.Count);
            Render();
        }

        private void Render()
        {
            if (GridControl == null) return;
            if (grid != GridControl)
            {
                grid = GridControl;
                grid.Grid.CellMouseClick += OnCellMouseClick;
                grid.Grid.ColumnHeaderMouseClick += OnColumnHeaderMouseClick;
            }
            DataGridView dgv = grid.Grid;
            dgv.Rows.Clear();
            dgv.Columns.Clear();
            dgv.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            if (IndicatorWidth > 0) dgv.RowHeadersWidth = IndicatorWidth;
            dgv.Columns.Add(new DataGridViewCheckBoxColumn { Name = "", Width = 30, Visible = CheckBoxes, AutoSizeMode = DataGridViewAutoSizeColumnMode.None });
            foreach (GridColumn column in VisibleColumns)
                dgv.Columns.Add(new DataGridViewTextBoxColumn { Name = column.Name, HeaderText = column.Caption, Width = column.Width, Tag = column });
            if (rows.Count > 0) dgv.Rows.Add(rows.Count);
            for (int i = 0; i < rows.Count; i++) RenderRow(i);
        }

        private void RenderRow(int rowHandle)
        {
            if (grid == null || rowHandle >= grid.Grid.Rows.Count) return;
            DataGridViewRow row = grid.Grid.Rows[rowHandle];
            row.Cells[0].Value = selected.Contains(rowHandle);
            for (int c = 1; c < row.Cells.Count; c++)
                row.Cells[c].Value = GetRowCellDisplayText(rowHandle, (GridColumn)grid.Grid.Columns[c].Tag);
            // RowStyle is raised once for each row every time that row is rendered, and
            // HighPriority is ignored. DevExpress raises it while painting, and HighPriority lets
            // the style override the selected and focused row colours.
            var style = new RowStyleEventArgs(rowHandle, new AppearanceObject());
            RowStyle?.Invoke(this, style);
            row.DefaultCellStyle.ForeColor = style.Appearance.ForeColor;
            row.DefaultCellStyle.BackColor = style.Appearance.BackColor;
            row.DefaultCellStyle.Font = style.Appearance.Font;
            // Only Info.DisplayText is used, and it becomes the row header text. DevExpress raises
            // this event while painting and passes Graphics and a Handled flag so the indicator
            // can be drawn.
            var indicator = new RowIndicatorCustomDrawEventArgs(rowHandle);
            CustomDrawRowIndicator?.Invoke(this, indicator);
            row.HeaderCell.Value = indicator.Info.DisplayText;
        }

        private void OnCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.ColumnIndex != 0 || e.RowIndex < 0) return;
            if (selected.Contains(e.RowIndex)) UnselectRow(e.RowIndex);
            else SelectRow(e.RowIndex);
        }

        private void OnColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.ColumnIndex != 0) return;
            if (selected.Count == rows.Count) ClearSelection();
            else SelectAll();
        }

        /// <summary>
        /// Only each column's name, VisibleIndex and Width are written, in this stub's own XML
        /// shape, and RestoreLayoutFromXml reads back only those attributes. DevExpress saves the
        /// whole view layout in its own format.
        /// </summary>
        public void SaveLayoutToXml(string path)
        {
            new XElement("Layout", Columns.Select(c => new XElement("Column",
                new XAttribute("Name", c.Name ?? c.FieldName), new XAttribute("VisibleIndex", c.VisibleIndex), new XAttribute("Width", c.Width)))).Save(path);
        }

        public void RestoreLayoutFromXml(string path)
        {
            foreach (XElement element in XElement.Load(path).Elements("Column"))
            {
                GridColumn column = Columns.FirstOrDefault(c => (c.Name ?? c.FieldName) == (string)element.Attribute("Name"));
                if (column == null) continue;
                column.VisibleIndex = (int)element.Attribute("VisibleIndex");
                column.Width = (int)element.Attribute("Width");
            }
            RefreshData();
        }
    }
}
