using Talratra.Testplan.Common.Options.UI;

namespace Talratra.Testplan.SolidWorks.UI
{
    /// <summary>
    /// The folder input of the options page: the common folder editor, whose path can also be set.
    /// </summary>
    public class ControlPathInput : uctButtonEditValidate
    {
        public new string Path
        {
            get { return base.Path; }
            set { Init(value); }
        }
    }
}
