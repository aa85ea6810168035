/*
 * Offers the configured testplan types as items of a toolbar flyout and makes the chosen one the
 * active type. AddCommandItem replaces the usual button with a flyout group, adopts its command
 * id, then lets UpdateItems fill it. Each item's callback name ends in its 1-based index, and the
 * same index keys the cache, so Execute(index) finds the type listed at that position.
 */
using Talratra.Testplan.Common.TestplanTypes.Settings;
using System.Collections.Generic;
using System.Reflection;
using DevExpress.XtraEditors;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.SolidWorks.Properties;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using SolidWorksTools.File;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// The command which is used to select the active testplan type
    /// </summary>
    public class CommandSelectTestplan : BaseCommand
    {
        // commands
        private FlyoutGroup _flyoutGroup;

        // settings
        private Common.TestplanTypes.Settings.SettingsHandler _testplanTypeSettings;

        // members
        private Dictionary<int, TestplanType> _testplanTypeCache = new Dictionary<int, TestplanType>();

        public CommandSelectTestplan(ISldWorks swxApplication, AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            // Set dynamic command information
            DisplayName = Resources.Command_SelectTestplan_Name;
            ToolTip = Resources.Command_SelectTestplan_ToolTip;
            Hint = Resources.Command_SelectTestplan_Hint;
            Position = -1;
            Id = 66117;
            ImageIndex = 2;
            Options = (int)swCommandItemType_e.swToolbarItem;
            IsFlyout = true;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextHorizontal |
                                 (int)swCommandTabButtonFlyoutStyle_e.swCommandTabButton_ActionFlyout;
            CallbackFunction = "CommandSelectTestplanExecute";
            EnabledFunction = "CommandSelectTestplanEnabled";

            // Setup dependencies
            _testplanTypeSettings = addinApplication.SettingsHandler.TestplanTypeSettings;
        }

        public override void AddCommandItem(ICommandGroup group, ICommandManager commandManager, BitmapHandler bitmapHandler, Assembly assembly)
        {
            // The list icons and the action icons come from the same two resource images, at 20
            // and 32 pixel sizes.
            string saferisListIcon20 = bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_20x20.png", assembly);
            string saferisListIcon32 = bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_32x32.png", assembly);

            string[] saferisListIcons = new[] { saferisListIcon20, saferisListIcon32 };

            string saferisActionIcon20 = bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_20x20.png", assembly);
            string saferisActionIcon32 = bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_32x32.png", assembly);

            string[] saferisActionIcons = new[] { saferisActionIcon20, saferisActionIcon32 };

            // The flyout gets callback names of its own, separate from the ones set in the
            // constructor.
            _flyoutGroup = commandManager.CreateFlyoutGroup2(Id, DisplayName, ToolTip, Hint, saferisActionIcons, saferisListIcons, @"SelectTestplanCallback", @"SelectTestplanEnabled");
            // The group's command id replaces the configured Id, so later uses of Id refer to the
            // flyout.
            Id = _flyoutGroup.CmdID;

            // Setup for initial types
            UpdateItems();          
        }

        public void UpdateItems()
        {
            // Items and cache are rebuilt together so an index from an earlier list cannot point
            // at a different type.
            _flyoutGroup.RemoveAllCommandItems();
            _testplanTypeCache.Clear();

            // Starts at 1: the first type gets callback "TestplanTypeItemCallback1" and cache key
            // 1.
            int index = 1;

            foreach (var testplanType in _testplanTypeSettings.TestplanTypes)
            {
                // The type's display name is the item label; every item shares one update
                // callback.
                int index1 = _flyoutGroup.AddCommandItem(testplanType.DisplayName, "", 16, "TestplanTypeItemCallback" + index.ToString(), "TestplanTypeItemUpdateCallback");
                _testplanTypeCache.Add(index, testplanType);
                index++;
            }

            // The flyout is shown as a simple list.
            _flyoutGroup.FlyoutType = (int)swCommandFlyoutStyle_e.swCommandFlyoutStyle_Simple;
        }

        public void Execute(int index)
        {
            TestplanType type;

            // An index missing from the cache does nothing, with no message.
            if(_testplanTypeCache.TryGetValue(index, out type))
            {
                // ActiveType is set on the shared handler instance, so the choice applies across
                // the add-in, e.g. the symbol definition CommandEdit passes to its dialog.
                TestplanTypeHandler.Instance.ActiveType = type;

                // "{NAME}" in the resource text is replaced by the chosen type's display name.
                XtraMessageBox.Show(Resources.Message_Info_TestplanTypeSelected.Replace("{NAME}", type.DisplayName), Resources.Message_Title_Info, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
            }
        }

        public bool CanExecute()
        {
            // Enabled only while the add-in is licensed.
            return _addinApplication.IsLicensed;
        }
    }
}
