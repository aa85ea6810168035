/*
 * Pairs a check box with a whole-number spin editor: the box switches the editor between read-only
 * and editable, and both kinds of change are passed on as argument-free events.
 */
using System;
using DevExpress.XtraEditors;

namespace Talratra.Testplan.Common.TestStep.UI;

public partial class uctCheckNumeric : System.Windows.Forms.UserControl
{

    public uctCheckNumeric()
    {
        InitializeComponent();

        chkActive.CheckedChanged += Check_CheckChanged;
        numControl.ValueChanged += Value_ValueChanged;
    }

    public int Value
    {
        get { return (int)numControl.Value; }
        // Clamps the value into the range; for example, with Minimum 1 and Maximum 1000, 5000 is
        // stored as 1000 and 0 as 1.
        set { numControl.Value = Math.Max(Math.Min(value, numControl.Properties.MaxValue), numControl.Properties.MinValue); }
    }

    public decimal Minimum
    {
        get { return numControl.Properties.MinValue; }
        // A minimum at or above the current maximum is silently ignored; otherwise the value is
        // raised to the new minimum first, so a value of 3 becomes 10 when Minimum is set to 10.
        set
        {
            if (value < numControl.Properties.MaxValue)
            {
                numControl.Value = Math.Max(value, numControl.Value);
                numControl.Properties.MinValue = value;
            }
        }
    }

    public decimal Maximum
    {
        get { return numControl.Properties.MaxValue; }
        // Mirrors Minimum: the new limit is ignored unless it is above the minimum, and the value
        // is lowered to the new maximum before the limit changes.
        set
        {
            if (value > numControl.Properties.MinValue)
            {
                numControl.Value = Math.Min(value, numControl.Value);
                numControl.Properties.MaxValue = value;
            }
        }
    }

    public bool Checked
    {
        get { return this.chkActive.Checked; }
        set { this.chkActive.Checked = value; }
    }

    #region Events

    private void Check_CheckChanged(object sender, EventArgs e)
    {
        numControl.ReadOnly = !this.chkActive.Checked;

        if (CheckChanged != null)
        {
            CheckChanged();
        }
    }

    private void Value_ValueChanged(object sender, EventArgs e)
    {
        if (AfterDataChanged != null)
        {
            AfterDataChanged();
        }
    }

    #endregion

    #region EventHandler

    public delegate void CheckChangedHandler();

    public delegate void AfterDataChangedHandler();
    public event CheckChangedHandler CheckChanged;
    public event AfterDataChangedHandler AfterDataChanged;
    #endregion

}
