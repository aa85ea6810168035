// Stand-in for DevExpress WinForms (DevExpress.XtraEditors): the editors. Each holds its edit value,
// shows it in one Windows Forms control and raises EditValueChanged when the user changes it.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>Base of the editors: a control holding one Windows Forms control, the edit value and the Properties.</summary>
    public abstract class BaseEdit : Control, ISupportInitialize
    {
        private readonly RepositoryItem properties;
        private object editValue;
        private bool showing;

        internal BaseEdit(RepositoryItem properties, Control inner)
        {
            this.properties = properties;
            Inner = inner;
            inner.Dock = DockStyle.Fill;
            Controls.Add(inner);
            Size = new Size(100, 20);
            inner.KeyPress += (s, e) => OnKeyPress(e);
            inner.KeyDown += (s, e) => OnKeyDown(e);
            inner.Click += (s, e) => OnClick(e);
            inner.DoubleClick += (s, e) => OnDoubleClick(e);
            inner.LostFocus += (s, e) => OnLostFocus(e);
            inner.TextChanged += (s, e) => OnTextChanged(e);
            properties.Owner = this;
        }

        internal Control Inner { get; }

        public RepositoryItem Properties => properties;

        public event EventHandler EditValueChanged;

        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value))
                    return;
                editValue = value;
                showing = true;
                try { ShowValue(value); }
                finally { showing = false; }
                RaiseEditValueChanged();
            }
        }

        /// <summary>True once the user has changed the value; DoValidate checks only a modified editor.</summary>
        public bool IsModified { get; set; }

        public override string Text
        {
            get => Inner.Text;
            set => EditValue = value;
        }

        /// <summary>Raises Validating (and Validated) for a modified editor; false when a handler cancels.</summary>
        public bool DoValidate()
        {
            if (!IsModified)
                return true;
            var e = new CancelEventArgs();
            OnValidating(e);
            if (e.Cancel)
                return false;
            IsModified = false;
            OnValidated(EventArgs.Empty);
            return true;
        }

        /// <summary>Shows a value without raising EditValueChanged (the vertical grid fills its editors so).</summary>
        internal void SetValueSilently(object value)
        {
            editValue = value;
            showing = true;
            try { ShowValue(value); }
            finally { showing = false; }
        }

        /// <summary>Called by the inner control when the user changed it.</summary>
        protected void UserChanged(object value)
        {
            if (showing)
                return;
            editValue = value;
            IsModified = true;
            RaiseEditValueChanged();
        }

        protected virtual void RaiseEditValueChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this);
        }

        protected abstract void ShowValue(object value);

        internal virtual void ApplyProperties()
        {
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            Inner.Focus();
        }

        public void BeginInit() { }
        public void EndInit() => ApplyProperties();
    }

    public class TextEdit : BaseEdit
    {
        public TextEdit() : this(new RepositoryItemTextEdit())
        {
        }

        internal TextEdit(RepositoryItemTextEdit properties) : this(properties, new TextBox())
        {
        }

        internal TextEdit(RepositoryItemTextEdit properties, TextBox box) : base(properties, box)
        {
            box.TextChanged += (s, e) => UserChanged(box.Text);
        }

        internal TextBox Box => (TextBox)Inner;

        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;

        public bool ReadOnly
        {
            get => Properties.ReadOnly;
            set => Properties.ReadOnly = value;
        }

        public void SelectAll() => Box.SelectAll();

        public void Paste(string text) => Box.Paste(text);

        public void Paste() => Box.Paste();

        protected override void ShowValue(object value) => Box.Text = Properties.DisplayFormat.Format(value);

        internal override void ApplyProperties()
        {
            Box.ReadOnly = Properties.ReadOnly;
            Box.PasswordChar = Properties.PasswordChar;
            if (Properties.Appearance.Options.UseFont && Properties.Appearance.Font != null)
                Box.Font = Properties.Appearance.Font;
            if (Properties.Appearance.Options.UseTextOptions)
                Box.TextAlign = Properties.Appearance.TextOptions.HAlignment == HorzAlignment.Far ? HorizontalAlignment.Right
                    : Properties.Appearance.TextOptions.HAlignment == HorzAlignment.Center ? HorizontalAlignment.Center : HorizontalAlignment.Left;
        }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() : base(new RepositoryItemMemoEdit(), new TextBox { Multiline = true, AcceptsReturn = true, ScrollBars = ScrollBars.Vertical })
        {
        }

        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    /// <summary>A text box with the editor buttons beside it; a click raises ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        private readonly FlowLayoutPanel buttonPanel = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, WrapContents = false, Margin = Padding.Empty };

        public ButtonEdit() : base(new RepositoryItemButtonEdit())
        {
            Controls.Add(buttonPanel);
            buttonPanel.BringToFront();
            Inner.BringToFront();
        }

        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;

        public event ButtonPressedEventHandler ButtonClick;

        internal override void ApplyProperties()
        {
            base.ApplyProperties();
            // HideTextEditor, like DisableTextEditor, leaves the text box visible and only makes
            // it read-only in this stub, whereas DevExpress hides the text box for HideTextEditor.
            Box.ReadOnly = Properties.ReadOnly || Properties.TextEditStyle != TextEditStyles.Standard;
            buttonPanel.SuspendLayout();
            foreach (Control old in buttonPanel.Controls.Cast<Control>().ToList())
                old.Dispose();
            foreach (var editorButton in Properties.Buttons)
            {
                // Each button is 24 pixels wide and text buttons longer than three characters grow
                // to fit, whatever width the EditorButton was given, unlike DevExpress, which
                // sizes the button from its Width.
                var button = new Button { Margin = Padding.Empty, Width = 24, Height = Height, Visible = editorButton.Visible, Tag = editorButton };
                if (editorButton.ImageOptions.Image != null)
                    button.Image = editorButton.ImageOptions.Image;
                else
                    button.Text = editorButton.DisplayText;
                if (button.Image == null && button.Text.Length > 3)
                    button.AutoSize = true;
                var pressed = editorButton;
                button.Click += (s, e) => ButtonClick?.Invoke(this, new ButtonPressedEventArgs(pressed));
                buttonPanel.Controls.Add(button);
            }
            buttonPanel.ResumeLayout();
        }
    }

    /// <summary>A Windows Forms ComboBox over Properties.Items; the edit value is the selected item.</summary>
    public class ComboBoxEdit : BaseEdit
    {
        public ComboBoxEdit() : this(new RepositoryItemComboBox())
        {
        }

        internal ComboBoxEdit(RepositoryItemComboBox properties) : base(properties, new ComboBox())
        {
            Box.SelectedIndexChanged += (s, e) =>
            {
                if (Showing)
                    return;
                UserChanged(Box.SelectedItem);
                SelectedIndexChanged?.Invoke(this, e);
            };
            Box.TextUpdate += (s, e) => UserChanged(Box.Text);
            LoadItems();
        }

        private ComboBox Box => (ComboBox)Inner;
        private bool Showing { get; set; }

        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;

        public event EventHandler SelectedIndexChanged;

        public int SelectedIndex
        {
            get => Box.SelectedIndex;
            set => EditValue = value >= 0 && value < Box.Items.Count ? Box.Items[value] : null;
        }

        public object SelectedItem
        {
            get => Box.SelectedItem;
            set => EditValue = value;
        }

        protected override void ShowValue(object value)
        {
            var index = value == null ? -1 : Box.Items.IndexOf(value);
            var changed = Box.SelectedIndex != index;
            Showing = true;
            try
            {
                Box.SelectedIndex = index;
                if (index < 0 && Box.DropDownStyle == ComboBoxStyle.DropDown)
                    Box.Text = Convert.ToString(value);
            }
            finally { Showing = false; }
            if (changed)
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        }

        internal void LoadItems()
        {
            Box.BeginUpdate();
            Box.Items.Clear();
            Box.Items.AddRange(Properties.Items.ToArray());
            Box.EndUpdate();
            var index = EditValue == null ? -1 : Box.Items.IndexOf(EditValue);
            Showing = true;
            try { Box.SelectedIndex = index; }
            finally { Showing = false; }
        }

        internal override void ApplyProperties()
        {
            Box.DropDownStyle = Properties.TextEditStyle == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            // ReadOnly disables the whole combo box here, so it turns grey and cannot get focus,
            // whereas a read-only DevExpress combo box stays enabled and only refuses changes.
            Box.Enabled = !Properties.ReadOnly;
        }
    }

    /// <summary>A Windows Forms NumericUpDown; the edit value is a decimal.</summary>
    public class SpinEdit : BaseEdit
    {
        public SpinEdit() : this(new RepositoryItemSpinEdit())
        {
        }

        internal SpinEdit(RepositoryItemSpinEdit properties) : base(properties, new NumericUpDown())
        {
            Box.ValueChanged += (s, e) => UserChanged(Box.Value);
            EditValue = 0m;
            ApplyProperties();
        }

        private NumericUpDown Box => (NumericUpDown)Inner;

        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;

        public event EventHandler ValueChanged;

        protected override void RaiseEditValueChanged()
        {
            base.RaiseEditValueChanged();
            ValueChanged?.Invoke(this, EventArgs.Empty);
        }

        public decimal Value
        {
            get => EditValue == null ? 0m : Convert.ToDecimal(EditValue, CultureInfo.CurrentCulture);
            set => EditValue = value;
        }

        public bool ReadOnly
        {
            get => Properties.ReadOnly;
            set => Properties.ReadOnly = value;
        }

        protected override void ShowValue(object value)
        {
            decimal number = 0m;
            if (value != null && !(value is string text && text.Length == 0))
                number = Convert.ToDecimal(value, CultureInfo.CurrentCulture);
            Box.Value = Math.Max(Box.Minimum, Math.Min(Box.Maximum, number));
            if (value == null)
                Box.Text = "";
        }

        internal override void ApplyProperties()
        {
            var limited = Properties.MinValue != 0m || Properties.MaxValue != 0m;
            Box.Minimum = limited ? Properties.MinValue : decimal.MinValue;
            Box.Maximum = limited ? Properties.MaxValue : decimal.MaxValue;
            Box.Increment = Properties.Increment;
            Box.DecimalPlaces = Properties.IsFloatValue ? Properties.DecimalPlaces() : 0;
            Box.ReadOnly = Properties.ReadOnly;
            Box.InterceptArrowKeys = !Properties.ReadOnly;
        }
    }

    /// <summary>A Windows Forms CheckBox (or radio button look); the edit value is a bool.</summary>
    public class CheckEdit : BaseEdit
    {
        public CheckEdit() : this(new RepositoryItemCheckEdit())
        {
        }

        internal CheckEdit(RepositoryItemCheckEdit properties) : base(properties, new CheckBox())
        {
            Box.CheckedChanged += (s, e) => UserChanged(Box.Checked);
            EditValue = false;
        }

        private CheckBox Box => (CheckBox)Inner;

        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;

        public event EventHandler CheckedChanged;

        protected override void RaiseEditValueChanged()
        {
            if (Checked)
                UncheckGroup();
            base.RaiseEditValueChanged();
            CheckedChanged?.Invoke(this, EventArgs.Empty);
        }

        public bool Checked
        {
            get => EditValue is bool b && b;
            set => EditValue = value;
        }

        public override string Text
        {
            get => Properties.Caption;
            set => Properties.Caption = value;
        }

        protected override void ShowValue(object value) => Box.Checked = value is bool b && b;

        /// <summary>Check edits of one radio group index in the same parent act as radio buttons.</summary>
        private void UncheckGroup()
        {
            if (Properties.RadioGroupIndex < 0 || Parent == null)
                return;
            foreach (var other in Parent.Controls.OfType<CheckEdit>())
                if (other != this && other.Properties.RadioGroupIndex == Properties.RadioGroupIndex)
                    other.Checked = false;
        }

        internal override void ApplyProperties()
        {
            Box.Text = Properties.Caption;
            Box.Appearance = Appearance.Normal;
            Box.AutoCheck = !Properties.ReadOnly && !(Properties.RadioGroupIndex >= 0 && Box.Checked);
        }
    }

    /// <summary>A Windows Forms PictureBox; the edit value is the image.</summary>
    public class PictureEdit : BaseEdit
    {
        private ToolTipController toolTipController;
        private string toolTip = "";

        public PictureEdit() : base(new RepositoryItemPictureEdit(), new PictureBox())
        {
        }

        private PictureBox Box => (PictureBox)Inner;

        public new RepositoryItemPictureEdit Properties => (RepositoryItemPictureEdit)base.Properties;

        public Image Image
        {
            get => EditValue as Image;
            set => EditValue = value;
        }

        public string ToolTip
        {
            get => toolTip;
            set { toolTip = value; ShowToolTip(); }
        }

        public ToolTipController ToolTipController
        {
            get => toolTipController;
            set { toolTipController = value; ShowToolTip(); }
        }

        private void ShowToolTip() => toolTipController?.ToolTip.SetToolTip(Box, toolTip);

        protected override void ShowValue(object value) => Box.Image = value as Image;

        internal override void ApplyProperties()
        {
            // Squeeze, StretchHorizontal and StretchVertical all show as Zoom here, so a small
            // image is enlarged. In DevExpress, Squeeze shrinks only an image larger than the
            // editor, and the other two stretch along one axis.
            Box.SizeMode = Properties.SizeMode == PictureSizeMode.Stretch ? PictureBoxSizeMode.StretchImage
                : Properties.SizeMode == PictureSizeMode.Clip ? PictureBoxSizeMode.Normal : PictureBoxSizeMode.Zoom;
            if (Properties.Appearance.Options.UseBackColor)
                Box.BackColor = Properties.Appearance.BackColor;
        }
    }

    /// <summary>A Windows Forms DateTimePicker; the edit value is a DateTime (vertical grid date rows).</summary>
    internal class DateEdit : BaseEdit
    {
        internal DateEdit(RepositoryItemDateEdit properties) : base(properties, new DateTimePicker { Format = DateTimePickerFormat.Short })
        {
            Box.ValueChanged += (s, e) => UserChanged(Box.Value);
        }

        private DateTimePicker Box => (DateTimePicker)Inner;

        protected override void ShowValue(object value)
        {
            // A null or non-date value leaves the previous date on screen in this stub, while a
            // DevExpress DateEdit with a null edit value shows an empty box.
            if (value is DateTime date)
                Box.Value = date;
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Ellipsis, Close, Right, Left, Up, Down, OK, Plus, Minus, Undo, Redo, Delete, Search, Clear, Separator, SpinUp, SpinDown, SpinRight, SpinLeft, Combo, DropDown, Glyph }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum CheckBoxStyle { Default, CheckBox, Radio }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum CameraMenuItemVisibility { Auto, Always, Never }
    public enum PictureSizeMode { Clip, Stretch, Zoom, Squeeze, StretchHorizontal, StretchVertical }

    public class EditorButtonImageOptions
    {
        public Image Image { get; set; }
    }

    /// <summary>One button of a ButtonEdit.</summary>
    public class EditorButton
    {
        private bool visible = true;

        public EditorButton() : this(ButtonPredefines.Ellipsis)
        {
        }

        public EditorButton(ButtonPredefines kind)
        {
            Kind = kind;
        }

        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            EditorButtonImageOptions imageOptions, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            SerializableAppearanceObject appearanceHovered, SerializableAppearanceObject appearancePressed,
            SerializableAppearanceObject appearanceDisabled, string toolTip, object tag, object superTip, ToolTipAnchor toolTipAnchor)
        {
            // Only the kind, caption, visibility and image options are kept here. Width, enabled,
            // isLeft, shortcut, the appearances, tool tip and tag are dropped, so a disabled or
            // left-side button still shows enabled on the right, unlike DevExpress.
            Kind = kind;
            Caption = caption;
            this.visible = visible;
            ImageOptions = imageOptions ?? new EditorButtonImageOptions();
        }

        internal EditorButtonCollection Collection;

        internal ButtonPredefines Kind { get; }
        internal string Caption { get; } = "";
        public EditorButtonImageOptions ImageOptions { get; } = new EditorButtonImageOptions();

        public bool Visible
        {
            get => visible;
            set { visible = value; Collection?.Changed(); }
        }

        internal string DisplayText
        {
            get
            {
                // Predefined kinds that DevExpress draws as glyphs show as short text here. Kinds
                // not listed, such as Search or Clear, fall back to the caption and so show blank
                // when it is empty.
                switch (Kind)
                {
                    case ButtonPredefines.Ellipsis: return "...";
                    case ButtonPredefines.Close: return "X";
                    case ButtonPredefines.OK: return "OK";
                    case ButtonPredefines.Plus: return "+";
                    case ButtonPredefines.Minus: return "-";
                    case ButtonPredefines.Combo: case ButtonPredefines.DropDown: return "v";
                    default: return Caption;
                }
            }
        }
    }

    public class EditorButtonCollection : System.Collections.ObjectModel.Collection<EditorButton>
    {
        internal Action OnChanged;

        public void AddRange(EditorButton[] buttons)
        {
            foreach (var button in buttons)
                Add(button);
        }

        internal void Changed() => OnChanged?.Invoke();

        protected override void InsertItem(int index, EditorButton item)
        {
            base.InsertItem(index, item);
            item.Collection = this;
            Changed();
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            Changed();
        }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button)
        {
            Button = button;
        }

        public EditorButton Button { get; }
    }

    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    /// <summary>The items of a combo box; changes show at once in the editor.</summary>
    public class ComboBoxItemCollection : System.Collections.ObjectModel.Collection<object>
    {
        internal Action OnChanged;

        public void AddRange(System.Collections.ICollection items)
        {
            foreach (var item in items)
                base.InsertItem(Count, item);
            OnChanged?.Invoke();
        }

        public new int Add(object item)
        {
            base.Add(item);
            return Count - 1;
        }

        protected override void InsertItem(int index, object item)
        {
            base.InsertItem(index, item);
            OnChanged?.Invoke();
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            OnChanged?.Invoke();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            OnChanged?.Invoke();
        }

        protected override void SetItem(int index, object item)
        {
            base.SetItem(index, item);
            OnChanged?.Invoke();
        }
    }
}
