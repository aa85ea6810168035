/*
 * User control whose whole layout comes from the designer-generated InitializeComponent.
 */
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Calculations.UI
{
    public partial class uctOptionsCalculations : UserControl
    {
        public uctOptionsCalculations()
        {
            InitializeComponent();
        }
    }
}
