// Stand-in for DevExpress WinForms (DevExpress.XtraEditors.Repository): the editor settings
// ("Properties") of each editor; grids create their cell editors from them.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Globalization;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : Component, ISupportInitialize
    {
        private BaseEdit owner;
        private bool readOnly;

        /// <summary>The editor these settings belong to; a change is applied to it at once.</summary>
        internal BaseEdit Owner
        {
            get => owner;
            set { owner = value; Changed(); }
        }

        public string Name { get; set; } = "";
        public AppearanceObject Appearance { get; } = new AppearanceObject();

        public bool ReadOnly
        {
            get => readOnly;
            set { readOnly = value; Changed(); }
        }

        /// <summary>Raised for every editor made from these settings, with that editor as sender.</summary>
        public event EventHandler EditValueChanged;

        internal void RaiseEditValueChanged(BaseEdit editor) => EditValueChanged?.Invoke(editor, EventArgs.Empty);

        protected void Changed() => owner?.ApplyProperties();

        /// <summary>
        /// Settings with no editor of their own, such as RepositoryItemPictureEdit, make a plain
        /// TextEdit here; DevExpress makes a PictureEdit from picture settings.
        /// </summary>
        internal virtual BaseEdit CreateEditor() => new TextEdit(new RepositoryItemTextEdit());

        public void BeginInit() { }
        public void EndInit() => Changed();
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        private char passwordChar;

        public char PasswordChar
        {
            get => passwordChar;
            set { passwordChar = value; Changed(); }
        }

        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public MaskProperties Mask { get; } = new MaskProperties();

        internal override BaseEdit CreateEditor() => new TextEdit(this);
    }

    public class MaskProperties
    {
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
    }

    /// <summary>
    /// Memo settings inherit CreateEditor from RepositoryItemTextEdit and so make a TextEdit,
    /// whereas DevExpress makes a multi-line MemoEdit from them.
    /// </summary>
    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        private TextEditStyles textEditStyle;

        public RepositoryItemButtonEdit()
        {
            Buttons.OnChanged = Changed;
        }

        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();

        public TextEditStyles TextEditStyle
        {
            get => textEditStyle;
            set { textEditStyle = value; Changed(); }
        }
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public RepositoryItemComboBox()
        {
            Items.OnChanged = () => (Owner as ComboBoxEdit)?.LoadItems();
        }

        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();

        internal override BaseEdit CreateEditor() => new ComboBoxEdit(this);
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        private decimal minValue, maxValue, increment = 1m;
        private bool isFloatValue = true;

        public decimal MinValue { get => minValue; set { minValue = value; Changed(); } }
        public decimal MaxValue { get => maxValue; set { maxValue = value; Changed(); } }
        public decimal Increment { get => increment; set { increment = value; Changed(); } }
        public bool IsFloatValue { get => isFloatValue; set { isFloatValue = value; Changed(); } }

        /// <summary>Decimal places shown: from a format such as "n2", "F3" or "0.000", else 2.</summary>
        internal int DecimalPlaces()
        {
            var format = !string.IsNullOrEmpty(EditFormat.FormatString) ? EditFormat.FormatString : DisplayFormat.FormatString;
            if (string.IsNullOrEmpty(format))
                format = Mask.EditMask ?? "";
            var point = format.IndexOf('.');
            if (point >= 0)
            {
                var places = 0;
                while (point + 1 + places < format.Length && (format[point + 1 + places] == '0' || format[point + 1 + places] == '#'))
                    places++;
                return places;
            }
            if (format.Length > 1 && char.IsLetter(format[0]) && int.TryParse(format.Substring(1), NumberStyles.Integer, CultureInfo.InvariantCulture, out var digits))
                return digits;
            return 2;
        }

        internal override BaseEdit CreateEditor() => new SpinEdit(this);
    }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        internal override BaseEdit CreateEditor() => new DateEdit(this);
    }

    public class CheckBoxOptions
    {
        public CheckBoxStyle Style { get; set; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        private string caption = "";
        private int radioGroupIndex = -1;

        public string Caption { get => caption; set { caption = value; Changed(); } }
        public int RadioGroupIndex { get => radioGroupIndex; set { radioGroupIndex = value; Changed(); } }
        public CheckBoxOptions CheckBoxOptions { get; } = new CheckBoxOptions();
        public bool AllowFocused { get; set; } = true;
        public object DisplayValueChecked { get; set; }
        public object DisplayValueUnchecked { get; set; }
        public object DisplayValueGrayed { get; set; }
        public VertAlignment GlyphVerticalAlignment { get; set; }

        internal override BaseEdit CreateEditor() => new CheckEdit(this);
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        private PictureSizeMode sizeMode;

        public PictureSizeMode SizeMode { get => sizeMode; set { sizeMode = value; Changed(); } }
        public BorderStyles BorderStyle { get; set; }
        public CameraMenuItemVisibility ShowCameraMenuItem { get; set; }
    }

    /// <summary>Editor settings kept by a grid; Add(name) makes the settings of a named editor.</summary>
    public class RepositoryItemCollection : Collection<RepositoryItem>
    {
        public void AddRange(RepositoryItem[] items)
        {
            foreach (var item in items)
                Add(item);
        }

        public RepositoryItem Add(string editorName)
        {
            RepositoryItem item;
            switch (editorName)
            {
                case "SpinEdit": item = new RepositoryItemSpinEdit(); break;
                case "CheckEdit": item = new RepositoryItemCheckEdit(); break;
                case "ComboBoxEdit": item = new RepositoryItemComboBox(); break;
                case "DateEdit": item = new RepositoryItemDateEdit(); break;
                case "ButtonEdit": item = new RepositoryItemButtonEdit(); break;
                case "MemoEdit": item = new RepositoryItemMemoEdit(); break;
                case "TextEdit": item = new RepositoryItemTextEdit(); break;
                // Only these seven names are known here, and any other name, such as
                // "PictureEdit", throws ArgumentException; DevExpress creates settings for every
                // editor registered with it.
                default: throw new ArgumentException("Unknown editor: " + editorName, nameof(editorName));
            }
            Add(item);
            return item;
        }
    }
}
