/*
 * Dialog that shows a list of project parameters in the embedded editor control and saves edits on
 * OK. Init hands the list to the editor and keeps it for the refresh button. Refresh passes the
 * parameters that have a source key to the RefreshParameter subscribers, then redisplays those
 * parameters. Cancel closes without saving.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Project.UI
{
    public partial class frmProjectParameter : XtraFormExt
    {
        List<ProjectParameter> _parameters;

        public frmProjectParameter(bool displayRefreshButton, SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;

            WINDOWNAME = "Testplan.ProjectParameter";

            base.InitializeComponent();
            InitializeComponent();

            this.Icon = Testplan.Common.Properties.Resources.logo;

            btnRefresh.Visible = displayRefreshButton;

            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
            btnRefresh.Click += BtnRefresh_Click;
        }

        public delegate void RefreshParameterEventHandler(List<ProjectParameter> parameterList);

        public event RefreshParameterEventHandler RefreshParameter;

        /// <summary>
        /// Must be called before the refresh button is clicked, because its handler reads
        /// _parameters.
        /// </summary>
        public void Init(List<ProjectParameter> parameters)
        {
            _parameters = parameters;
            uctProjectParameters.DisplayData(parameters);
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            // Save runs before DialogResult is set, so the caller only sees OK after Save has
            // returned.
            uctProjectParameters.Save();
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Close();
        }

        private void BtnRefresh_Click(object sender, EventArgs e)
        {
            // Parameters whose SourceKey is empty are left out. The event fires before UpdateData,
            // so the editor shows any changes its handlers make to these same objects.
            List<ProjectParameter> parameterList = _parameters.Where(p => p.Definition.SourceKey != "").ToList();

            RefreshParameter?.Invoke(parameterList);

            uctProjectParameters.UpdateData(parameterList);
        }
    }
}
