/*
 * Lets the user pick one thread from the catalogue returned by Calculator.GetThreads through four
 * cascading combo boxes: thread type (by ClassId), size, name (keyed by pitch) and class. A change
 * in one combo rebuilds the next combo's list, filtered by all earlier choices and by the type
 * given to Init. It then selects that list's first entry, so one change ripples down to the last
 * level. Init must run after construction, and the caller reads SelectedThread once the dialog
 * closes with OK. The OK button is enabled only while every level that has entries has a
 * selection.
 */
using DevExpress.XtraEditors;
using Talratra.Settings.Forms;
using Talratra.Standards;
using Talratra.Testplan.Common.Forms.Settings;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
  public class frmThread : XtraFormExt
  {
    #region Members

    /// <summary>
    /// Full catalogue loaded once in the constructor; every combo list below is filtered from it.
    /// </summary>
    private List<Talratra.Standards.Thread> _threads;
    /// <summary>
    /// One item per distinct ClassId (case-insensitive) among threads of the current type; each
    /// item's Data is the first matching thread found.
    /// </summary>
    private List<ComboItem<Talratra.Standards.Thread>> _threadTypes;
    /// <summary>
    /// Keyed by the pitch formatted with N5 and shown with the thread's Name; rebuilt by
    /// Size_Changed.
    /// </summary>
    private List<ComboItem<Talratra.Standards.Thread>> _names;
    /// <summary>
    /// Rebuilt by Name_Changed; may end up empty, in which case the class combo is disabled and not
    /// required for OK.
    /// </summary>
    private List<ComboItem<Talratra.Standards.Thread>> _classes;
    private List<ComboItem<Talratra.Standards.Thread>> _sizes;
    /// <summary>
    /// Type filter set by Init and applied again in every cascading handler, so lower lists never
    /// mix in threads of another type.
    /// </summary>
    private int _currentType;
    private string _languageId;

    #endregion Members

    #region Initialization

    public frmThread(SettingsHandler formSettings)
    {
      // Used to pick the localized ClassName text shown in the first combo.
      _languageId = CultureInfo.CurrentUICulture.TwoLetterISOLanguageName;

      _formSettingsHandler = formSettings;
      WINDOWNAME = "Testplan.Thread";

      base.InitializeComponent();
      InitializeComponent();
      this.Icon = Properties.Resources.logo;

      // Wired before Init, so selecting index 0 in one combo fills and selects the next in turn.
      this.cmbThreadType.SelectedIndexChanged += ThreadType_Changed;
      this.cmbSize.SelectedIndexChanged += Size_Changed;
      this.cmbClass.SelectedIndexChanged += Class_Changed;
      this.cmbName.SelectedIndexChanged += Name_Changed;

      this._threads = Calculator.GetThreads();
    }

    #region Properties

    /// <summary>
    /// Returns the Data of the deepest selected level: class when the class list has entries,
    /// otherwise name, or null when nothing is selected. That Data is the first catalogue thread
    /// added for the item, so it stands for all threads sharing the same key.
    /// </summary>
    public Talratra.Standards.Thread SelectedThread
    {
      get
      {
        ComboItem<Thread> item;
        if (this.cmbClass.Properties.Items.Count > 0)
        {
          item = this.cmbClass.SelectedItem as ComboItem<Thread>;
        }
        else
        {
          item = this.cmbName.SelectedItem as ComboItem<Thread>;
        }
        return item?.Data;
      }
    }

    #endregion Properties

    #region Public Methods

    /// <summary>
    /// Setting SelectedIndex to 0 fires ThreadType_Changed, which cascades through size, name and
    /// class. With no thread of this type, the combo stays empty and no lower list is filled.
    /// </summary>
    public void Init(int type)
    {
      this._currentType = type;

      this._threadTypes = new List<ComboItem<Talratra.Standards.Thread>>();
      foreach (Talratra.Standards.Thread thread in this._threads.Where(t => t.Type == type))
      {
        if (!this._threadTypes.Any(t => string.Equals(t.Id, thread.ClassId, StringComparison.OrdinalIgnoreCase)))
        {
          this._threadTypes.Add(new ComboItem<Talratra.Standards.Thread>(thread.ClassId, thread.ClassName.ToString(this._languageId), thread));
        }
      }

      this.cmbThreadType.Properties.Items.Clear();
      this.cmbThreadType.Properties.Items.AddRange(this._threadTypes);
      if (this.cmbThreadType.Properties.Items.Count > 0)
      {
        this.cmbThreadType.SelectedIndex = 0;
      }
    }

    /// <summary>
    /// Each assignment to SelectedItem fires the matching handler, which rebuilds the next list, so
    /// the lookups must run in this order. The method stops at the first level with no match,
    /// leaving that level and those below on the first entries chosen by the cascade.
    /// </summary>
    public void Init(int type, Talratra.Standards.Thread thread)
    {
      this.Init(type);

      if (thread == null)
      {
        return;
      }

      ComboItem<Thread> item = this._threadTypes.FirstOrDefault(t => string.Equals(t.Id, thread.ClassId, StringComparison.OrdinalIgnoreCase));
      if (item == null)
      {
        return;
      }
      this.cmbThreadType.SelectedItem = item;

      item = this._sizes.FirstOrDefault(s => string.Equals(s.Id, thread.Size, StringComparison.OrdinalIgnoreCase));
      if (item == null)
      {
        return;
      }
      this.cmbSize.SelectedItem = item;

      // Tries the thread's Name against the pitch key, then against the display name, and finally
      // uses the thread's own pitch in the same N5 form. For example, a pitch of 1.5 gives
      // "1.50000" under a culture with a dot as decimal separator.
      item = this._names.FirstOrDefault(n => string.Equals(n.Id, thread.Name, StringComparison.OrdinalIgnoreCase));
      if (item == null)
      {
        item = this._names.FirstOrDefault(n => string.Equals(n.DisplayName, thread.Name, StringComparison.OrdinalIgnoreCase));
      }
      if (item == null)
      {
        item = this._names.FirstOrDefault(n => string.Equals(n.Id, thread.TPIPitch.ToString("N5"), StringComparison.OrdinalIgnoreCase));
      }

      if (item == null)
      {
        return;
      }
      this.cmbName.SelectedItem = item;

      // Class is matched only when the chosen name offers classes at all.
      if (this._classes.Any())
      {
        item = this._classes.FirstOrDefault(c => string.Equals(c.Id, thread.ThreadClass, StringComparison.OrdinalIgnoreCase));
        if (item == null)
        {
          return;
        }
        this.cmbClass.SelectedItem = item;
      }
    }

    #endregion Public Methods

    #endregion Initialization

    #region Event-Handling

    /// <summary>
    /// Collects distinct ThreadClass values for threads that share type, size and N5 pitch string.
    /// Two pitches that round to the same five decimals therefore share one entry.
    /// </summary>
    private void Name_Changed(object sender, EventArgs e)
    {
      ComboItem<Thread> threadTypeItem = this.cmbThreadType.SelectedItem as ComboItem<Thread>;
      ComboItem<Thread> sizeItem = this.cmbSize.SelectedItem as ComboItem<Thread>;
      ComboItem<Thread> nameItem = this.cmbName.SelectedItem as ComboItem<Thread>;

      this._classes = new List<ComboItem<Thread>>();
      foreach (Thread thread in this._threads.Where(t =>
                                                    string.Equals(t.ClassId, threadTypeItem.Id, StringComparison.OrdinalIgnoreCase) &&
                                                    string.Equals(t.Size, sizeItem.Id, StringComparison.OrdinalIgnoreCase) &&
                                                    string.Equals(t.TPIPitch.ToString("N5"), nameItem.Id, StringComparison.OrdinalIgnoreCase) &&
                                                    t.Type == this._currentType))
      {
        if (!this._classes.Any(c => string.Equals(c.Id, thread.ThreadClass, StringComparison.OrdinalIgnoreCase)))
        {
          this._classes.Add(new ComboItem<Thread>(thread.ThreadClass, thread.ThreadClass, thread));
        }
      }

      this.cmbClass.Properties.Items.Clear();
      this.cmbClass.Properties.Items.AddRange(this._classes);
      this.cmbClass.Enabled = this._classes.Any();

      if (this._classes.Any())
      {
        this.cmbClass.SelectedIndex = 0;
      }

      this.UpdateButtonStatus();
    }

    private void Class_Changed(object sender, EventArgs e)
    {
      this.UpdateButtonStatus();
    }

    /// <summary>
    /// Builds one name entry per distinct N5 pitch string for the chosen type and size, labelled
    /// with the Name of the first thread seen with that pitch.
    /// </summary>
    private void Size_Changed(object sender, EventArgs e)
    {
      ComboItem<Thread> threadTypeItem = this.cmbThreadType.SelectedItem as ComboItem<Thread>;
      ComboItem<Thread> sizeItem = this.cmbSize.SelectedItem as ComboItem<Thread>;

      this._names = new List<ComboItem<Thread>>();
      foreach (Thread thread in this._threads.Where(t =>
                                                    string.Equals(t.ClassId, threadTypeItem.Id, StringComparison.OrdinalIgnoreCase) &&
                                                    string.Equals(t.Size, sizeItem.Id, StringComparison.OrdinalIgnoreCase) &&
                                                    t.Type == this._currentType))
      {
        if (!this._names.Any(n => string.Equals(n.Id, thread.TPIPitch.ToString("N5"))))
        {
          this._names.Add(new ComboItem<Thread>(thread.TPIPitch.ToString("N5"), thread.Name, thread));
        }
      }

      this.cmbName.Properties.Items.Clear();
      this.cmbName.Properties.Items.AddRange(this._names);
      this.cmbName.Enabled = this._names.Any();

      if (this._names.Any())
      {
        this.cmbName.SelectedIndex = 0;
      }

      this.UpdateButtonStatus();
    }

    /// <summary>
    /// Builds one size entry per distinct Size among threads of the chosen ClassId and current
    /// type, then selects the first to cascade on.
    /// </summary>
    private void ThreadType_Changed(object sender, EventArgs e)
    {
      ComboItem<Thread> threadTypeItem = this.cmbThreadType.SelectedItem as ComboItem<Thread>;

      this._sizes = new List<ComboItem<Thread>>();
      foreach (Thread thread in this._threads.Where(t => string.Equals(t.ClassId, threadTypeItem.Id, StringComparison.OrdinalIgnoreCase) && t.Type == this._currentType))
      {
        if (!this._sizes.Any(s => string.Equals(s.Id, thread.Size)))
        {
          this._sizes.Add(new ComboItem<Thread>(thread.Size, thread.Size, thread));
        }
      }

      this.cmbSize.Properties.Items.Clear();
      this.cmbSize.Properties.Items.AddRange(this._sizes);
      this.cmbSize.Enabled = this._sizes.Any();

      if (this._sizes.Any())
      {
        this.cmbSize.SelectedIndex = 0;
      }

      this.UpdateButtonStatus();
    }

    /// <summary>
    /// Class counts only when its combo has items, because some names carry no class.
    /// </summary>
    private void UpdateButtonStatus()
    {
      this.btnOK.Enabled = this.cmbThreadType.SelectedItem != null &&
                           this.cmbSize.SelectedItem != null &&
                           this.cmbName.SelectedItem != null &&
                           (this.cmbClass.Properties.Items.Count == 0 || this.cmbClass.SelectedItem != null);
    }

    /// <summary>
    /// The caller checks DialogResult before reading SelectedThread.
    /// </summary>
    private void btnOK_Click(object sender, EventArgs e)
    {
      this.DialogResult = System.Windows.Forms.DialogResult.OK;
      this.Close();
    }

    private void btnCancel_Click(object sender, EventArgs e)
    {
      this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      this.Close();
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #endregion Event-Handling

    #region Designer

    private System.ComponentModel.IContainer components;
    internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
    internal SimpleButton btnCancel;
    internal SimpleButton btnOK;
    internal LabelControl lblThreadType;
    internal LabelControl lblSize;
    internal LabelControl lblName;
    internal LabelControl lblClass;
    internal ComboBoxEdit cmbThreadType;
    internal ComboBoxEdit cmbSize;
    internal ComboBoxEdit cmbName;
    internal ComboBoxEdit cmbClass;

    /// <summary>
    /// Labels sit on rows 1, 3, 5 and 7 with their combos on the row below, and the buttons sit on
    /// row 11. DisableTextEditor limits each combo to its list entries.
    /// </summary>
    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmThread));
      this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
      this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
      this.btnOK = new DevExpress.XtraEditors.SimpleButton();
      this.lblThreadType = new DevExpress.XtraEditors.LabelControl();
      this.lblSize = new DevExpress.XtraEditors.LabelControl();
      this.lblName = new DevExpress.XtraEditors.LabelControl();
      this.lblClass = new DevExpress.XtraEditors.LabelControl();
      this.cmbThreadType = new DevExpress.XtraEditors.ComboBoxEdit();
      this.cmbSize = new DevExpress.XtraEditors.ComboBoxEdit();
      this.cmbName = new DevExpress.XtraEditors.ComboBoxEdit();
      this.cmbClass = new DevExpress.XtraEditors.ComboBoxEdit();
      this.TableLayoutPanel1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.cmbThreadType.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbSize.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbName.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbClass.Properties)).BeginInit();
      this.SuspendLayout();
      //
      // TableLayoutPanel1
      //
      resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
      this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 11);
      this.TableLayoutPanel1.Controls.Add(this.btnOK, 1, 11);
      this.TableLayoutPanel1.Controls.Add(this.lblThreadType, 1, 1);
      this.TableLayoutPanel1.Controls.Add(this.lblSize, 1, 3);
      this.TableLayoutPanel1.Controls.Add(this.lblName, 1, 5);
      this.TableLayoutPanel1.Controls.Add(this.lblClass, 1, 7);
      this.TableLayoutPanel1.Controls.Add(this.cmbThreadType, 1, 2);
      this.TableLayoutPanel1.Controls.Add(this.cmbSize, 1, 4);
      this.TableLayoutPanel1.Controls.Add(this.cmbName, 1, 6);
      this.TableLayoutPanel1.Controls.Add(this.cmbClass, 1, 8);
      this.TableLayoutPanel1.Name = "TableLayoutPanel1";
      //
      // btnCancel
      //
      resources.ApplyResources(this.btnCancel, "btnCancel");
      this.btnCancel.Name = "btnCancel";
      this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
      //
      // btnOK
      //
      resources.ApplyResources(this.btnOK, "btnOK");
      this.btnOK.Name = "btnOK";
      this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
      //
      // lblThreadType
      //
      this.TableLayoutPanel1.SetColumnSpan(this.lblThreadType, 2);
      resources.ApplyResources(this.lblThreadType, "lblThreadType");
      this.lblThreadType.Name = "lblThreadType";
      //
      // lblSize
      //
      this.TableLayoutPanel1.SetColumnSpan(this.lblSize, 2);
      resources.ApplyResources(this.lblSize, "lblSize");
      this.lblSize.Name = "lblSize";
      //
      // lblName
      //
      this.TableLayoutPanel1.SetColumnSpan(this.lblName, 2);
      resources.ApplyResources(this.lblName, "lblName");
      this.lblName.Name = "lblName";
      //
      // lblClass
      //
      this.TableLayoutPanel1.SetColumnSpan(this.lblClass, 2);
      resources.ApplyResources(this.lblClass, "lblClass");
      this.lblClass.Name = "lblClass";
      //
      // cmbThreadType
      //
      this.TableLayoutPanel1.SetColumnSpan(this.cmbThreadType, 2);
      resources.ApplyResources(this.cmbThreadType, "cmbThreadType");
      this.cmbThreadType.Name = "cmbThreadType";
      this.cmbThreadType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbThreadType.Properties.Buttons")))) });
      this.cmbThreadType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
      //
      // cmbSize
      //
      this.TableLayoutPanel1.SetColumnSpan(this.cmbSize, 2);
      resources.ApplyResources(this.cmbSize, "cmbSize");
      this.cmbSize.Name = "cmbSize";
      this.cmbSize.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbSize.Properties.Buttons")))) });
      this.cmbSize.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
      //
      // cmbName
      //
      this.TableLayoutPanel1.SetColumnSpan(this.cmbName, 2);
      resources.ApplyResources(this.cmbName, "cmbName");
      this.cmbName.Name = "cmbName";
      this.cmbName.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbName.Properties.Buttons")))) });
      this.cmbName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
      //
      // cmbClass
      //
      this.TableLayoutPanel1.SetColumnSpan(this.cmbClass, 2);
      resources.ApplyResources(this.cmbClass, "cmbClass");
      this.cmbClass.Name = "cmbClass";
      this.cmbClass.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbClass.Properties.Buttons")))) });
      this.cmbClass.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
      //
      // frmThread
      //
      resources.ApplyResources(this, "$this");
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.TableLayoutPanel1);
      this.Name = "frmThread";
      this.TableLayoutPanel1.ResumeLayout(false);
      this.TableLayoutPanel1.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.cmbThreadType.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbSize.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbName.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbClass.Properties)).EndInit();
      this.ResumeLayout(false);
    }

    #endregion Designer
  }
}
