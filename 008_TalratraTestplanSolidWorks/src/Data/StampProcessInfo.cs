/*
 * Mutable state of a stamp process: whether it is active, which dialogs still show, the last
 * number, a multi value and an insert flag. Reset restores the same defaults as the initializers.
 */
namespace Talratra.Testplan.SolidWorks.Data
{
    public class StampProcessInfo
    {
        public bool Active { get; set; } = false;
        public bool ShowNumberDialog { get; set; } = true;
        public bool ShowInsertDialog { get; set; } = true;
        public int LastNumber { get; set; } = 0;
        public int MultiValue { get; set; } = 1;
        public bool Insert { get; set; } = false;

        public void Reset()
        {
            Active = false;
            ShowNumberDialog = true;
            ShowInsertDialog = true;
            LastNumber = 0;
            MultiValue = 1;
            Insert = false;
        }
    }
}
