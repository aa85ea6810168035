/*
 * Shows an optional signed deviation in a text box created in code and docked in the first cell of
 * tlpMain, with an error icon laid over its right edge. Setting Value or Precision reformats the
 * text, and typing reparses the text into the value and raises DataChanged. Leaving the box
 * reformats the text again.
 */
using System;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace Talratra.Testplan.Common.TestStep.UI;

public partial class uctDeviation : System.Windows.Forms.UserControl
{
    private TextEdit _textBox;
    private bool _isActive;
    private bool _isErrorActive;
    private double? _currentValue;
    private int _precision;

    public uctDeviation()
    {
        InitializeComponent();
        DisplayTextBox();
        DisplayErrorNotifier();
        _textBox.KeyPress += TextBox_KeyPress;
        _textBox.LostFocus += TextBox_LostFocus;
        _textBox.TextChanged += TextBox_TextChanged;
        SizeChanged += Control_SizeChanged;
    }

    public int Precision
    {
        get { return _precision; }
        set
        {
            _precision = value;
            DisplayData();
        }
    }

    public double? Value
    {
        get { return _currentValue; }
        set
        {
            _currentValue = value;
            DisplayData();
        }
    }

    public bool Activated
    {
        get { return _isActive; }
        set
        {
            _isActive = value;
            _textBox.ReadOnly = !Activated;
        }
    }

    public bool ErrorActive
    {
        get { return _isErrorActive; }
        set
        {
            _isErrorActive = value;
            DisplayErrorNotifier();
        }
    }

    /// <summary>
    /// Positive numbers get an explicit plus sign: with a point as decimal separator, 0.5 at
    /// Precision 2 shows +0.50, -0.5 shows -0.50 and 0 shows 0.00, while null shows an empty box.
    /// Setting the text raises TextChanged, so the value is reparsed from what is displayed.
    /// </summary>
    private void DisplayData()
    {
        if (_currentValue.HasValue)
        {
            if (_currentValue.Value > 0)
            {
                _textBox.Text = "+" + _currentValue.Value.ToString("N" + Precision.ToString());
            }
            else
            {
                _textBox.Text = _currentValue.Value.ToString("N" + Precision.ToString());
            }
        }
        else
        {
            _textBox.Text = "";
        }
    }

    private void DisplayTextBox()
    {
        // This guard keeps the text box from being created twice.
        if (_textBox != null)
        {
            return;
        }

        _textBox = new TextEdit();
        _textBox.Dock = DockStyle.Fill;
        tlpMain.Controls.Add(_textBox);
        tlpMain.SetCellPosition(_textBox, new TableLayoutPanelCellPosition(0, 0));
    }

    private void DisplayErrorNotifier()
    {
        picError.Visible = ErrorActive;
        picError.BringToFront();
    }

    private void TextBox_TextChanged(object sender, EventArgs e)
    {
        // Cleared first so that empty or unparseable text leaves Value null.
        _currentValue = null;
        var newValue = 0d;

        if (_textBox.Text != null && double.TryParse(_textBox.Text, out newValue))
        {
            _currentValue = newValue;
        }

        if (DataChanged != null)
        {
            DataChanged();
        }
    }

    private void TextBox_LostFocus(object sender, EventArgs e)
    {
        DisplayData();
    }

    private void TextBox_KeyPress(object sender, KeyPressEventArgs e)
    {
        var key = (int)e.KeyChar;
        var allChars = new System.Collections.Generic.List<int>();
        // Keys that are neither in this fixed code list nor part of the culture's currency decimal
        // separator are marked handled, which drops them from the input.
        allChars.AddRange(new System.Collections.Generic.List<int>() { 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 44, 8, 22, 3, 45 });

        allChars.AddRange(Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator.ToList().Select(c => (int)c));

        e.Handled = !allChars.Contains(key);
    }

    private void Control_SizeChanged(object sender, EventArgs e)
    {
        // Pins the icon 4 pixels from the top and right edges after each resize.
        picError.Top = 4;
        picError.Left = this.Width - picError.Width - 4;
    }

    public event DataChangedHandler DataChanged;

    public delegate void DataChangedHandler();
}
