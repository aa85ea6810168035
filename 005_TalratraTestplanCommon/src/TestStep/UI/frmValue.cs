/*
 * A modal dialog around a single uctValue editor that edits a NominalValue. Init passes the
 * dimension, unit and deviation lists and this form's settings handler to the editor. DisplayData
 * and SaveData delegate to the editor, and the OK button follows its validation result.
 */
using DevExpress.XtraEditors;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Units;
using System;
using System.Collections.Generic;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
  public class frmValue : XtraFormExt
  {
    #region Initialization
    #region Constructor
    public frmValue(SettingsHandler formSettings)
    {
      _formSettingsHandler = formSettings;
      WINDOWNAME = "Testplan.Value";

      base.InitializeComponent();
      InitializeComponent();
      this.Icon = Properties.Resources.logo;

      // After each validation, OK is enabled exactly when uctValue reports a valid result.
      this.uctValue.DataValidated += Value_DataValidated;
    }
    #endregion Constructor
    #region Public Methods

    public void Init(List<DimensionTypeInfo> dimensionTypes, bool activateDimensionType, List<Unit> units, bool referenceValueAvailable, List<DeviationTypeInfo> deviationTypes)
    {
      // Passes the settings handler, typed as SettingsHandler, so the editor works with the same
      // settings as this form.
      this.uctValue.Init(dimensionTypes, activateDimensionType, units, deviationTypes, referenceValueAvailable, (object)this._formSettingsHandler as SettingsHandler);
    }

    public void DisplayData(NominalValue value)
    {
      this.uctValue.DisplayData(value);
    }

    /// <summary>
    /// Writes the editor's input into the NominalValue passed in, changing it in place rather than
    /// returning a new one.
    /// </summary>
    public void SaveData(NominalValue value)
    {
      this.uctValue.SaveData(value);
    }
    #endregion Public Methods
    #endregion Initialization
    #region Event-Handling

    private void Value_DataValidated()
    {
      this.btnOK.Enabled = this.uctValue.ValidationResult.Valid;
    }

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

    /// <summary>
    /// Frees the designer container's components before the base form disposes itself.
    /// </summary>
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
    internal uctValue uctValue;

    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmValue));
      this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
      this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
      this.btnOK = new DevExpress.XtraEditors.SimpleButton();
      this.uctValue = new uctValue();
      this.TableLayoutPanel1.SuspendLayout();
      this.SuspendLayout();
      //
      //TableLayoutPanel1
      //
      resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
      this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 3);
      this.TableLayoutPanel1.Controls.Add(this.btnOK, 1, 3);
      this.TableLayoutPanel1.Controls.Add(this.uctValue, 1, 1);
      this.TableLayoutPanel1.Name = "TableLayoutPanel1";
      //
      //btnCancel
      //
      resources.ApplyResources(this.btnCancel, "btnCancel");
      this.btnCancel.Name = "btnCancel";
      this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
      //
      //btnOK
      //
      resources.ApplyResources(this.btnOK, "btnOK");
      this.btnOK.Name = "btnOK";
      this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
      //
      //uctValue
      //
      this.TableLayoutPanel1.SetColumnSpan(this.uctValue, 2);
      resources.ApplyResources(this.uctValue, "uctValue");
      this.uctValue.Name = "uctValue";
      //
      //frmValue
      //
      resources.ApplyResources(this, "$this");
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.TableLayoutPanel1);
      this.Name = "frmValue";
      this.TableLayoutPanel1.ResumeLayout(false);
      this.ResumeLayout(false);
    }
    #endregion Designer
  }
}
