/*
 * Builds small dialogs in code by docking a content control to fill the form above a bottom row
 * holding OK and Cancel.
 */
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Forms
{
    /// <summary>
    /// Layout in code for the small dialogs of this library: a filled content control above an
    /// OK/Cancel button row.
    /// </summary>
    internal static class DialogLayout
    {
        /// <summary>
        /// Returns the OK button so the caller can handle its click.
        /// </summary>
        public static Button Build(Form form, string title, Control content, int width, int height)
        {
            form.Text = title;
            form.Icon = Properties.Resources.logo;
            form.ClientSize = new System.Drawing.Size(width, height);
            form.StartPosition = FormStartPosition.CenterParent;
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 36 };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Name = "btnCancel" };
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Name = "btnOK" };
            // With right-to-left flow, adding Cancel first puts it at the far right and OK to its
            // left.
            buttons.Controls.Add(cancel);
            buttons.Controls.Add(ok);
            // Content is added before the buttons because docking is applied from the last control
            // to the first. The bottom row is placed first and the fill takes what remains; the
            // other order would let the content cover the buttons.
            content.Dock = DockStyle.Fill;
            form.Controls.Add(content);
            form.Controls.Add(buttons);
            form.AcceptButton = ok;
            form.CancelButton = cancel;
            return ok;
        }
    }
}
