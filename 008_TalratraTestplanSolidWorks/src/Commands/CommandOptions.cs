/*
 * Opens the options dialog and then makes sure a testplan type is still active. The dialog is
 * built once, on first use, from a fixed set of pages. InitOptionsHandler creates the handler,
 * hooks its password events to hash checks against the stored options password, and keeps the
 * testplan-types page in a field. On each run, that page's layer list is refreshed from the active
 * document. The dialog is then shown, the active type is resolved again by key, and a message
 * appears if a restart is needed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

using DevExpress.XtraEditors;

using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

using Talratra.Security;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Calculations.UI;
using Talratra.Testplan.Common.CustomProperties.UI;
using Talratra.Testplan.Common.Export.UI;
using Talratra.Testplan.Common.Licensing.UI;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.Project.UI;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestplanTypes.UI;
using Talratra.Testplan.SolidWorks.Properties;
using Talratra.Testplan.SolidWorks.UI;


namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandOptions : BaseCommand
    {

        /// <summary>
        /// Created lazily by InitOptionsHandler and reused afterwards, so the registered pages and
        /// the event hooks last as long as this command does.
        /// </summary>
        private OptionsHandler _optionsHandler;
        /// <summary>
        /// Null until InitOptionsHandler runs. The field is kept so its layers can be refreshed on
        /// each run and so ShowTestplanTypeOptions can pass it to the dialog.
        /// </summary>
        private uctOptionsTestplanTypes _controlOptionsTestplanTypes;

        public CommandOptions(ISldWorks swxApplication, AddInApplication addinApplication)
            : base(swxApplication, addinApplication)
        {
            DisplayName = Resources.Command_Options_Name;
            ToolTip = Resources.Command_Options_ToolTip;
            Hint = Resources.Command_Options_Hint;
            Position = -1;
            Id = 66111;
            ImageIndex = 10;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandItemTextDisplay_e.swCommandItemTextBelow;
            CallbackFunction = "CommandOptionsExecute";
            EnabledFunction = "CommandOptionsEnabled";
        }

        public void Execute()
        {
            // Passes no control, so no particular page is requested.
            Execute(null);
        }

        private void Execute(IOptionsControl control)
        {
            if (_optionsHandler == null) {
                InitOptionsHandler();
            }
            // Layers are reloaded on every run, because the active document, and so its layer
            // list, may have changed since the page was built.
            _controlOptionsTestplanTypes.InitLayers(GetLayerNames());
            _optionsHandler.ShowOptionsDialog(control, _addinApplication.SettingsHandler.CommonSettings.CommonSettingsPath);

            // Sicherstellen, daï¿½ immer ein gï¿½ltiger Prï¿½fplantyp aktiv ist
            Talratra.Testplan.Common.TestplanTypes.Settings.SettingsHandler settingsHandler = _addinApplication.SettingsHandler.TestplanTypeSettings;

            // Matches entries by the key of the current active type. If there is no active type,
            // no entry matches.
            TestplanType type = settingsHandler.TestplanTypes.FirstOrDefault(t => TestplanTypeHandler.Instance.ActiveType != null && string.Equals(t.Key, TestplanTypeHandler.Instance.ActiveType.Key));
            // If nothing matches, for example because the type was deleted in the dialog, the
            // first configured type is used. If there are no types at all, ActiveType becomes
            // null.
            if (type == null) {
                type = settingsHandler.TestplanTypes.FirstOrDefault();
            }
            TestplanTypeHandler.Instance.ActiveType = type;

            if (_optionsHandler.RestartRequired) {
                XtraMessageBox.Show(Resources.Message_Info_RestartOptions, Resources.Message_Title_Info, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        public bool CanExecute()
        {
            return true;
        }

        public void ShowTestplanTypeOptions()
        {
            // This must run before the call below, because the field passed there is set only by
            // InitOptionsHandler.
            if (_optionsHandler == null) {
                InitOptionsHandler();
            }
            Execute(_controlOptionsTestplanTypes);
        }

        private void InitOptionsHandler()
        {
            _optionsHandler = new OptionsHandler(_addinApplication.SettingsHandler);
            _optionsHandler.CheckPassword += OptionsHandler_CheckPassword;
            _optionsHandler.RequestPasswordChange += OptionsHandler_RequestPasswordChange;

            _optionsHandler.RegisterControl(new uctOptionsCommon(_swxApplication));
            _optionsHandler.RegisterControl(new uctOptionsLicense());
            _optionsHandler.RegisterControl(new uctOptionsExportMapping());
            _optionsHandler.RegisterControl(new uctOptionsJALNENORMapping());
            _optionsHandler.RegisterControl(new uctOptionsProperties());
            _controlOptionsTestplanTypes = new uctOptionsTestplanTypes();
            _controlOptionsTestplanTypes.InitLayers(GetLayerNames());
            _optionsHandler.RegisterControl(_controlOptionsTestplanTypes);
            _optionsHandler.RegisterControl(new uctOptionsProjectParameterDefinitions());
            _optionsHandler.RegisterControl(new uctOptionsCalculations());
            _optionsHandler.RegisterControl(new Talratra.Testplan.Common.Tables.UI.uctOptionsTables());
        }

        private List<String> GetLayerNames()
        {
            List<String> layers = new List<string>();
            ModelDoc2 documentFile = _swxApplication.ActiveDoc;
            if (documentFile != null) {
                LayerMgr layerManager = documentFile.GetLayerManager();
                foreach (dynamic item in layerManager.GetLayerList()) {
                    string layerName = (string)item;
                    layers.Add(layerName);
                }
            }

            // The add-in's own layer is offered even when the document lacks it or when no
            // document is open.
            string defaultLayer = "TALRATRA.Testplan.SolidWorks";
            // The add-in's layer is added at the front only when it is absent. For example,
            // ["0","Dims"] becomes [TALRATRA.Testplan.SolidWorks,"0","Dims"], while an entry that
            // already exists keeps its position.
            if (layers.Count(l => string.Equals(l, defaultLayer)) == 0) {
                layers.Insert(0, defaultLayer);
            }

            return layers;
        }

        /// <summary>
        /// The hash of the new password is stored only when the old password matches the stored
        /// hash. Valid reports the result of that match either way.
        /// </summary>
        private void OptionsHandler_RequestPasswordChange(string OldPassword, string NewPassword, ref bool Valid)
        {
            bool valid = false;

            valid = PasswordHash.ValidatePassword(OldPassword, _addinApplication.SettingsHandler.OptionsPassword);
            if (valid) {
                _addinApplication.SettingsHandler.OptionsPassword = (string)PasswordHash.CreateHash(NewPassword);
            }
            Valid = valid;
        }

        /// <summary>
        /// Checks the entered password against the stored hash and leaves the stored setting
        /// unchanged.
        /// </summary>
        private void OptionsHandler_CheckPassword(string Password, ref bool Valid)
        {
            Valid = PasswordHash.ValidatePassword(Password, _addinApplication.SettingsHandler.OptionsPassword);
        }

    }

}
