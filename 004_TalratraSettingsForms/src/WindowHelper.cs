/*
 * Restores a form's saved position, size and window state, and falls back to placement chosen by
 * the system when the saved bounds are empty or overlap no screen's working area.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Talratra.Settings.Forms
{
    public class WindowHelper
    {
        internal static void RestoreWindowsPosition(Form form, Rectangle WindowPosition, FormWindowState WindowState)
        {
            // The form is reset to Normal first so that the bounds set below apply to the restored
            // window and not to a maximized one.
            form.WindowState = FormWindowState.Normal;
            form.StartPosition = FormStartPosition.WindowsDefaultBounds;

            //check if the saved bounds are nonzero and visible on any screen
            if (!WindowPosition.IsEmpty && IsVisibleOnAnyScreen(WindowPosition))
            {
                if (WindowState != FormWindowState.Maximized)
                {
                    form.StartPosition = FormStartPosition.Manual;
                    // Only sizable forms take the saved size; forms with a fixed border are just
                    // moved.
                    if (form.FormBorderStyle == FormBorderStyle.Sizable)
                    {
                        form.DesktopBounds = WindowPosition;
                    }
                    else
                    {
                        form.Location = WindowPosition.Location;
                    }
                    // A saved Minimized state also reaches this branch, so the form reopens as
                    // Normal.
                    WindowState = FormWindowState.Normal;
                }
                else
                {
                    // A maximized window gets only its location, so the saved size is not used.
                    form.Location = WindowPosition.Location;
                }
                form.WindowState = WindowState;
            }
            else
            {
                // For example, bounds saved on a monitor that is no longer attached fail the
                // check, so the system picks the location but the saved size is still kept.
                form.StartPosition = FormStartPosition.WindowsDefaultLocation;
                if (!WindowPosition.IsEmpty)
                {
                    form.Size = WindowPosition.Size;
                }
            }
        }
        public static bool IsVisibleOnAnyScreen(Rectangle rectangle)
        {
            foreach (Screen screen in Screen.AllScreens)
            {
                if (screen.WorkingArea.IntersectsWith(rectangle))
                {
                    return true;
                }
            }

            return false;
        }
    }
}
