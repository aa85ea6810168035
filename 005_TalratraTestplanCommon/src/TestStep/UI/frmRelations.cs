/*
 * Dialog hosting uctRelations for editing one test step's relations. Init passes the relations,
 * the current step, the other existing steps and the form settings to the control. Save writes the
 * edited relations back into the list it is given.
 */
using System.Collections.Generic;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Dialog around uctRelations: the relations of a test step to other test steps.
    /// </summary>
    public class frmRelations : XtraFormExt
    {
        private readonly uctRelations _relations = new uctRelations();

        public frmRelations(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Relations";
            base.InitializeComponent();
            DialogLayout.Build(this, Properties.Resources.ExportValue_Relations, _relations, 460, 340);
        }

        public void Init(List<Relation> relations, TestStepBase currentTestStep, List<TestStepBase> existingTestSteps)
        {
            _relations.Init(relations, currentTestStep, existingTestSteps, _formSettingsHandler);
        }

        public void Save(List<Relation> relations)
        {
            _relations.Save(relations);
        }
    }
}
