using System.Collections.Generic;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms;
using Talratra.Testplan.Common.TestStep.UI;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Dialog that edits the custom properties of a test step. The properties are edited in
    /// place; Cancel does not undo them, as in the VB dialog.
    /// </summary>
    public class frmProperties : XtraFormExt
    {
        private readonly uctProperties _properties = new uctProperties();

        public frmProperties(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Properties";
            base.InitializeComponent();
            DialogLayout.Build(this, Properties.Resources.Options_Section_Properties, _properties, 420, 320);
        }

        public void Init(List<TestStepProperty> propertyList)
        {
            _properties.DisplayData(propertyList);
        }
    }
}
