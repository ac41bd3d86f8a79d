// Stand-in for DevExpress.XtraEditors (DevExpress WinForms): forms, labels, buttons and editors, each built on the
// matching System.Windows.Forms control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, MiddleLeft, MiddleCenter, TopCenter }

    public class XtraForm : Form { }

    public class LabelControl : Label
    {
        public LabelControl() => AutoSize = true;

        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class SimpleButtonImageOptions
    {
        public Image Image { get; set; }
        public ImageLocation Location { get; set; }
    }

    public class SimpleButton : Button
    {
        public SimpleButtonImageOptions ImageOptions { get; } = new SimpleButtonImageOptions();
        public string ToolTip { get; set; }
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public abstract class BaseEdit : Control
    {
        public IDXMenuManager MenuManager { get; set; }
        public abstract object EditValue { get; set; }
        protected T Host<T>(T inner) where T : Control
        {
            inner.Dock = DockStyle.Fill;
            Controls.Add(inner);
            return inner;
        }
    }

    public class TextEdit : BaseEdit
    {
        protected readonly TextBox box;

        public TextEdit()
        {
            box = Host(new TextBox());
            box.TextChanged += (s, e) => OnTextChanged(e);
            Properties = CreateProperties();
            Properties.Changed += ApplyProperties;
            Size = new Size(100, box.PreferredHeight);
        }

        protected virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit();

        public RepositoryItemTextEdit Properties { get; }

        private void ApplyProperties()
        {
            box.MaxLength = Properties.MaxLength > 0 ? Properties.MaxLength : 32767;
            box.ReadOnly = Properties.ReadOnly;
            box.UseSystemPasswordChar = Properties.UseSystemPasswordChar;
        }

        public override string Text
        {
            get => box.Text;
            set => box.Text = value;
        }

        public override object EditValue
        {
            get => box.Text;
            set => box.Text = value?.ToString() ?? "";
        }

        public void Select(int start, int length) => box.Select(start, length);
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit()
        {
            box.Multiline = true;
            box.ScrollBars = ScrollBars.Both;
        }

        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemMemoEdit();

        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    public class CheckEdit : BaseEdit
    {
        private readonly CheckBox box;

        public CheckEdit()
        {
            box = Host(new CheckBox());
            box.CheckedChanged += (s, e) => CheckedChanged?.Invoke(this, e);
            Properties.Changed += () => box.Text = Properties.Caption;
        }

        public RepositoryItemCheckEdit Properties { get; } = new RepositoryItemCheckEdit();
        public event EventHandler CheckedChanged;

        public bool Checked
        {
            get => box.Checked;
            set => box.Checked = value;
        }

        public override object EditValue
        {
            get => Checked ? Properties.ValueChecked : Properties.ValueUnchecked;
            set => Checked = value is bool b ? b : Equals(value, Properties.ValueChecked);
        }
    }

    public class RadioGroup : BaseEdit
    {
        private readonly FlowLayoutPanel panel;
        private object _editValue;

        public RadioGroup()
        {
            panel = Host(new FlowLayoutPanel());
            Properties.Items.Changed += Rebuild;
        }

        public RepositoryItemRadioGroup Properties { get; } = new RepositoryItemRadioGroup();

        private void Rebuild()
        {
            panel.Controls.Clear();
            foreach (RadioGroupItem item in Properties.Items)
            {
                var button = new RadioButton { Text = item.Description, AutoSize = true, Checked = Equals(item.Value, _editValue) };
                button.CheckedChanged += (s, e) => { if (button.Checked) _editValue = item.Value; };
                panel.Controls.Add(button);
            }
        }

        public int SelectedIndex
        {
            get => Properties.Items.ToList().FindIndex(i => Equals(i.Value, _editValue));
            set => EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value].Value : null;
        }

        public override object EditValue
        {
            get => _editValue;
            set
            {
                _editValue = value;
                int index = SelectedIndex;
                foreach (RadioButton button in panel.Controls)
                    button.Checked = panel.Controls.IndexOf(button) == index;
            }
        }
    }

    public class DateEdit : BaseEdit
    {
        private readonly DateTimePicker picker;

        public DateEdit()
        {
            picker = Host(new DateTimePicker { ShowCheckBox = true, Checked = false, Format = DateTimePickerFormat.Short });
                        Properties.Changed += () =>
            {
                if (Properties.Mask.EditMask == "") return;
                picker.Format = DateTimePickerFormat.Custom;
                picker.CustomFormat = Properties.Mask.EditMask;
            };
        }

        public RepositoryItemDateEdit Properties { get; } = new RepositoryItemDateEdit();

        public override object EditValue
        {
            get => picker.Checked ? (object)picker.Value : null;
            set
            {
                if (value is DateTime d) picker.Value = d;
                picker.Checked = value is DateTime;
            }
        }
    }

    public class ComboBoxEdit : BaseEdit
    {
        protected readonly ComboBox box;

        public ComboBoxEdit()
        {
            box = Host(new ComboBox { DropDownStyle = ComboBoxStyle.DropDown });
            box.SelectedIndexChanged += (s, e) => SelectedIndexChanged?.Invoke(this, e);
            box.TextChanged += (s, e) => OnTextChanged(e);
            Size = new Size(100, box.PreferredHeight);
            Properties.Items.Changed += () =>
            {
                box.Items.Clear();
                box.Items.AddRange(Properties.Items.ToArray());
            };
        }

        public RepositoryItemComboBox Properties { get; } = new RepositoryItemComboBox();
        public event EventHandler SelectedIndexChanged;

        public int SelectedIndex
        {
            get => box.SelectedIndex;
            set => box.SelectedIndex = value;
        }

        public object SelectedItem
        {
            get => box.SelectedItem;
            set => box.SelectedItem = value;
        }

        public override string Text
        {
            get => box.Text;
            set => box.Text = value;
        }

        public override object EditValue
        {
            get => box.SelectedItem ?? box.Text;
            set
            {
                if (Properties.Items.Contains(value)) box.SelectedItem = value;
                else box.Text = value?.ToString() ?? "";
            }
        }
    }

    public class ImageComboBoxEdit : ComboBoxEdit
    {
        public ImageComboBoxEdit()
        {
            box.DropDownStyle = ComboBoxStyle.DropDownList;
            Properties.Items.Changed += () =>
            {
                box.Items.Clear();
                box.Items.AddRange(Properties.Items.ToArray());
            };
        }

        public new RepositoryItemImageComboBox Properties { get; } = new RepositoryItemImageComboBox();

        public override object EditValue
        {
            get => (box.SelectedItem as ImageComboBoxItem)?.Value;
            set => box.SelectedItem = Properties.Items.FirstOrDefault(i => Equals(i.Value, value));
        }
    }
}
