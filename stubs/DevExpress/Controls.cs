// Stand-in for DevExpress WinForms (DevExpress.XtraEditors): forms, message box, folder dialog,
// labels, buttons, group and split panels and the list box, each a Windows Forms control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }
    public enum ImageAlignToText { None, LeftCenter, LeftTop, RightCenter, TopCenter, BottomCenter }
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }

    public class XtraForm : Form
    {
        public FormIconOptions IconOptions => new FormIconOptions(this);
    }

    /// <summary>The form's icon, as the form's IconOptions.</summary>
    public class FormIconOptions
    {
        private readonly Form _form;

        internal FormIconOptions(Form form) => _form = form;

        public System.Drawing.Icon Icon
        {
            get => _form.Icon;
            set => _form.Icon = value;
        }

        /// <summary>An image shown as the form's icon.</summary>
        public Image Image
        {
            get => _form.Icon?.ToBitmap();
            set => _form.Icon = value == null ? null : System.Drawing.Icon.FromHandle(new Bitmap(value).GetHicon());
        }
    }

    public class XtraUserControl : UserControl
    {
    }

    /// <summary>Shows a Windows Forms message box and returns the user's choice.</summary>
    public static class XtraMessageBox
    {
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
            => MessageBox.Show(text, caption, buttons, icon);
    }

    /// <summary>Picks a folder through the Windows Forms FolderBrowserDialog.</summary>
    public class XtraFolderBrowserDialog : Component
    {
        public string SelectedPath { get; set; } = "";
        /// <summary>
        /// UseParentFormIcon is stored but ShowDialog never reads it here, while in DevExpress it
        /// makes the dialog show the owner form's icon.
        /// </summary>
        public bool UseParentFormIcon { get; set; }

        public DialogResult ShowDialog(IWin32Window owner = null)
        {
            using (var dialog = new FolderBrowserDialog { SelectedPath = SelectedPath })
            {
                var result = dialog.ShowDialog(owner);
                if (result == DialogResult.OK)
                    SelectedPath = dialog.SelectedPath;
                return result;
            }
        }
    }

    public class LabelControl : Label
    {
        private LabelAutoSizeMode autoSizeMode;

        public LabelControl()
        {
            AutoSize = true;
        }

        public AppearanceObject Appearance { get; } = new AppearanceObject();

        public LabelAutoSizeMode AutoSizeMode
        {
            get => autoSizeMode;
            set
            {
                autoSizeMode = value;
                // Vertical keeps the width and wraps the text; the others fit the text on one line.
                AutoSize = value == LabelAutoSizeMode.Default || value == LabelAutoSizeMode.Horizontal;
            }
        }
    }

    public class SimpleButtonImageOptions
    {
        private readonly Button owner;

        internal SimpleButtonImageOptions(Button owner)
        {
            this.owner = owner;
        }

        public Image Image
        {
            get => owner.Image;
            set => owner.Image = value;
        }

        public ImageLocation Location
        {
            get => owner.TextImageRelation == TextImageRelation.ImageBeforeText ? ImageLocation.MiddleLeft : ImageLocation.MiddleCenter;
            set
            {
                // Location is reduced here to two layouts. MiddleLeft and TopLeft put the image
                // before the text, and every other ImageLocation centres the image under the text.
                // The getter gives back only MiddleLeft or MiddleCenter, whatever was set, whereas
                // in DevExpress each location is drawn as set and read back unchanged.
                owner.ImageAlign = value == ImageLocation.MiddleLeft ? ContentAlignment.MiddleLeft : value == ImageLocation.TopLeft ? ContentAlignment.TopLeft : ContentAlignment.MiddleCenter;
                owner.TextImageRelation = value == ImageLocation.MiddleLeft || value == ImageLocation.TopLeft ? TextImageRelation.ImageBeforeText : TextImageRelation.Overlay;
            }
        }

        public ImageAlignToText ImageToTextAlignment
        {
            get => owner.TextImageRelation == TextImageRelation.ImageBeforeText ? ImageAlignToText.LeftCenter : ImageAlignToText.None;
            set => owner.TextImageRelation = value == ImageAlignToText.None ? TextImageRelation.Overlay : TextImageRelation.ImageBeforeText;
        }
    }

    public class SimpleButton : Button
    {
        public SimpleButton()
        {
            ImageOptions = new SimpleButtonImageOptions(this);
        }

        public SimpleButtonImageOptions ImageOptions { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        /// <summary>
        /// Every style but NoBorder becomes a single-line Windows Forms border and reads back as
        /// Default in this stub, while DevExpress keeps and draws the BorderStyles value that was
        /// set.
        /// </summary>
        public new BorderStyles BorderStyle
        {
            get => base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyles.NoBorder : BorderStyles.Default;
            set => base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>One side of a SplitContainerControl; it fills the Windows Forms splitter panel.</summary>
    public class SplitGroupPanel : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A Windows Forms SplitContainer whose two sides are SplitGroupPanels; the first side keeps its size.</summary>
    public class SplitContainerControl : SplitContainer
    {
        private int position = -1;
        private bool resizing;

        public SplitContainerControl()
        {
            base.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            Panel1 = new SplitGroupPanel { Dock = DockStyle.Fill };
            Panel2 = new SplitGroupPanel { Dock = DockStyle.Fill };
            base.Panel1.Controls.Add(Panel1);
            base.Panel2.Controls.Add(Panel2);
            // Only a move by the user or by SplitterPosition is reported, not one made by resizing.
            base.SplitterMoved += (s, e) =>
            {
                if (!resizing)
                    SplitterMoved?.Invoke(this, EventArgs.Empty);
            };
        }

        public new SplitGroupPanel Panel1 { get; }
        public new SplitGroupPanel Panel2 { get; }

        /// <summary>True puts the panels side by side, false one above the other.</summary>
        public bool Horizontal
        {
            get => Orientation == Orientation.Vertical;
            set => Orientation = value ? Orientation.Vertical : Orientation.Horizontal;
        }

        /// <summary>A position beyond the current size is kept until the control has grown to it.</summary>
        public int SplitterPosition
        {
            get => SplitterDistance;
            set
            {
                position = value;
                ApplyPosition();
            }
        }

        private void ApplyPosition()
        {
            if (position < 0)
                return;
            var room = (Horizontal ? Width : Height) - SplitterWidth - Panel2MinSize;
            SplitterDistance = Math.Max(Panel1MinSize, Math.Min(position, room));
            if (position <= room)
                position = -1;
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            resizing = true;
            try
            {
                base.OnSizeChanged(e);
                ApplyPosition();
            }
            finally
            {
                resizing = false;
            }
        }

        public new event EventHandler SplitterMoved;
    }

    public class CustomItemDisplayTextEventArgs : EventArgs
    {
        internal CustomItemDisplayTextEventArgs(object item, string displayText)
        {
            Value = item;
            DisplayText = displayText;
        }

        public object Value { get; }
        public string DisplayText { get; set; }
    }

    public delegate void CustomItemDisplayTextEventHandler(object sender, CustomItemDisplayTextEventArgs e);

    /// <summary>A Windows Forms ListBox whose item texts can be set by CustomItemDisplayText.</summary>
    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public ListBoxControl()
        {
            FormattingEnabled = true;
            IntegralHeight = false;
        }

        public event CustomItemDisplayTextEventHandler CustomItemDisplayText;

        public int ItemCount => Items.Count;

        public object GetItem(int index) => index >= 0 && index < Items.Count ? Items[index] : null;

        public void SetItemValue(object value, int index) => Items[index] = value;

        private bool refreshing;

        /// <summary>Asks CustomItemDisplayText for every item text again.</summary>
        public override void Refresh()
        {
            if (!refreshing)
            {
                refreshing = true;
                try { RefreshItems(); }
                finally { refreshing = false; }
            }
            base.Refresh();
        }

        protected override void OnFormat(ListControlConvertEventArgs e)
        {
            base.OnFormat(e);
            if (CustomItemDisplayText != null)
            {
                var args = new CustomItemDisplayTextEventArgs(e.ListItem, Convert.ToString(e.Value));
                CustomItemDisplayText(this, args);
                e.Value = args.DisplayText;
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
