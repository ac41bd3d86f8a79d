// Stand-in for DevExpress.XtraEditors.Repository and DevExpress.XtraEditors.Controls (DevExpress WinForms): the
// editor settings objects ("repository items") and their item collections, as plain .NET objects.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Reflection;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;

namespace DevExpress.XtraEditors.Mask
{
    public class MaskProperties
    {
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Ellipsis, Combo, DropDown, Glyph }

    public class EditorButton
    {
        public EditorButton(ButtonPredefines kind) => Kind = kind;

        public ButtonPredefines Kind { get; }
    }

    public class ItemCollection<T> : IEnumerable<T>
    {
        protected readonly List<T> items = new List<T>();
        internal event Action Changed;

        public int Count => items.Count;
        public T this[int index] => items[index];

        protected void OnChanged() => Changed?.Invoke();

        public void Add(T item)
        {
            items.Add(item);
            OnChanged();
        }

        public void AddRange(T[] range)
        {
            items.AddRange(range);
            OnChanged();
        }

        public void Clear()
        {
            items.Clear();
            OnChanged();
        }

        public IEnumerator<T> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public class EditorButtonCollection : ItemCollection<EditorButton> { }

    public class RadioGroupItem
    {
        public RadioGroupItem(object value, string description)
        {
            Value = value;
            Description = description;
        }

        public object Value { get; set; }
        public string Description { get; set; }
    }

    public class RadioGroupItemCollection : ItemCollection<RadioGroupItem> { }

    public class ImageComboBoxItem
    {
        public ImageComboBoxItem(string description, object value)
        {
            Description = description;
            Value = value;
        }

        public string Description { get; set; }
        public object Value { get; set; }
        public override string ToString() => Description;
    }

    public class ImageComboBoxItemCollection : ItemCollection<ImageComboBoxItem> { }

    public class ComboBoxItemCollection : ItemCollection<object>
    {
        public void AddRange(ICollection range)
        {
            items.AddRange(range.Cast<object>());
            OnChanged();
        }
    }

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo(string fieldName) => FieldName = fieldName;

        public string FieldName { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class LookUpColumnInfoCollection : ItemCollection<LookUpColumnInfo> { }
}

namespace DevExpress.XtraEditors.Repository
{
    public abstract class RepositoryItem : Component, ISupportInitialize
    {
        private bool _readOnly;
        internal event Action Changed;

        public string Name { get; set; }
        public bool AutoHeight { get; set; } = true;

        public bool ReadOnly
        {
            get => _readOnly;
            set { _readOnly = value; OnChanged(); }
        }

        protected void OnChanged() => Changed?.Invoke();

        public virtual string GetDisplayText(object value) => value?.ToString() ?? "";

        public void BeginInit() { }

        public void EndInit() => OnChanged();
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        private int _maxLength;
        private bool _useSystemPasswordChar;

        public int MaxLength
        {
            get => _maxLength;
            set { _maxLength = value; OnChanged(); }
        }

        public bool UseSystemPasswordChar
        {
            get => _useSystemPasswordChar;
            set { _useSystemPasswordChar = value; OnChanged(); }
        }

        public MaskProperties Mask { get; } = new MaskProperties();
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit { }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        private string _caption = "";

        public string Caption
        {
            get => _caption;
            set { _caption = value; OnChanged(); }
        }

        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public object ValueGrayed { get; set; }

        public override string GetDisplayText(object value)
        {
            if (Equals(value, ValueChecked)) return "[X]";
            if (Equals(value, ValueUnchecked)) return "[ ]";
            return "[-]";
        }
    }

    public class RepositoryItemRadioGroup : RepositoryItem
    {
        public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
    }

    public class RepositoryItemImageComboBox : RepositoryItemButtonEdit
    {
        public ImageComboBoxItemCollection Items { get; } = new ImageComboBoxItemCollection();

        public void AddEnum<TEnum>()
        {
            foreach (FieldInfo field in typeof(TEnum).GetFields(BindingFlags.Public | BindingFlags.Static).OrderBy(f => Convert.ToInt64(f.GetValue(null))))
            {
                string description = field.GetCustomAttribute<DisplayAttribute>()?.GetName()
                    ?? field.GetCustomAttribute<DescriptionAttribute>()?.Description
                    ?? field.Name;
                Items.Add(new ImageComboBoxItem(description, field.GetValue(null)));
            }
        }

        public override string GetDisplayText(object value)
        {
            return Items.FirstOrDefault(i => Equals(i.Value, value))?.Description ?? "";
        }
    }

    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit { }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemTimeEdit CalendarTimeProperties { get; } = new RepositoryItemTimeEdit();
        public DefaultBoolean AllowNullInput { get; set; }

        public override string GetDisplayText(object value)
        {
            // Uses the edit mask whenever one is set, whatever UseMaskAsDisplayFormat says,
            // whereas DevExpress shows a date through its display format unless that flag is on.
            return value is DateTime d && Mask.EditMask != "" ? d.ToString(Mask.EditMask) : base.GetDisplayText(value);
        }
    }

    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public bool ShowFooter { get; set; }
        public bool ShowHeader { get; set; }
        public bool ShowLines { get; set; }
        public string NullText { get; set; } = "";
        public string ValueMember { get; set; }
        public string DisplayMember { get; set; }
        public object DataSource { get; set; }
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();

        /// <summary>
        /// A DataTable is an IListSource, not an IEnumerable, so as DataSource it yields no rows
        /// here, though DevExpress lookups bind to it; Member reads only public CLR properties, so
        /// the columns of DataView rows also come back null.
        /// </summary>
        internal IEnumerable<object> List => (DataSource as IEnumerable)?.Cast<object>() ?? Enumerable.Empty<object>();

        internal static object Member(object item, string member)
        {
            return string.IsNullOrEmpty(member) ? item : item?.GetType().GetProperty(member)?.GetValue(item);
        }

        public object GetDataSourceRowByKeyValue(object keyValue)
        {
            return List.FirstOrDefault(i => Equals(Member(i, ValueMember), keyValue));
        }

        public override string GetDisplayText(object value)
        {
            object row = GetDataSourceRowByKeyValue(value);
            return row == null ? NullText : Member(row, DisplayMember)?.ToString() ?? "";
        }
    }
}
