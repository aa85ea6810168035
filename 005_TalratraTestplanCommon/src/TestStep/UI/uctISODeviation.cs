/*
 * Wraps a single text box that fills the control and raises DataChanged on every text change,
 * without checking the entered class. Value, Activated and ErrorActive pass through to the box's
 * text, enabled state and background colour, so validation happens elsewhere and the caller sets
 * ErrorActive to tint the box.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Input of an ISO 286 tolerance class (e.g. H7, g6) for a dimension value.
    /// </summary>
    public class uctISODeviation : UserControl
    {
        public delegate void DataChangedHandler();
        public event DataChangedHandler DataChanged;

        private readonly TextBox _text = new TextBox { Dock = DockStyle.Fill };
        private bool _errorActive;

        public uctISODeviation()
        {
            // The control takes the height of a single-line text box, so it lays out like a plain
            // text field.
            Height = _text.Height;
            Controls.Add(_text);
            _text.TextChanged += (s, e) => DataChanged?.Invoke();
        }

        public string Value
        {
            get { return _text.Text; }
            // A null value is stored as an empty string.
            set { _text.Text = value ?? ""; }
        }

        public bool Activated
        {
            get { return _text.Enabled; }
            set { _text.Enabled = value; }
        }

        public bool ErrorActive
        {
            get { return _errorActive; }
            set
            {
                _errorActive = value;
                _text.BackColor = value ? Color.MistyRose : SystemColors.Window;
            }
        }
    }
}
