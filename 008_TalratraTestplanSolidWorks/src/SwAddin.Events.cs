/*
 * Connects five application events to the add-in's handlers and disconnects them again. Both
 * methods always return true.
 */
namespace Talratra.Testplan.SolidWorks
{
    /// <summary>
    /// Wires the application events to the handlers of the add-in.
    /// </summary>
    public partial class SwAddin
    {
        public bool AttachSwEvents()
        {
            SwEventPtr.ActiveDocChangeNotify += OnDocChange;
            SwEventPtr.DocumentLoadNotify2 += OnDocLoad;
            SwEventPtr.FileNewNotify2 += OnFileNew;
            SwEventPtr.ActiveModelDocChangeNotify += OnModelChange;
            SwEventPtr.FileOpenPostNotify += FileOpenPostNotify;
            return true;
        }

        /// <summary>
        /// This removes exactly the five handlers added above, so any handler added in
        /// AttachSwEvents needs a matching removal here.
        /// </summary>
        public bool DetachSwEvents()
        {
            SwEventPtr.ActiveDocChangeNotify -= OnDocChange;
            SwEventPtr.DocumentLoadNotify2 -= OnDocLoad;
            SwEventPtr.FileNewNotify2 -= OnFileNew;
            SwEventPtr.ActiveModelDocChangeNotify -= OnModelChange;
            SwEventPtr.FileOpenPostNotify -= FileOpenPostNotify;
            return true;
        }
    }
}
