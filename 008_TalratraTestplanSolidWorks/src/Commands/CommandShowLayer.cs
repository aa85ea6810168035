/*
 * Toggles the visibility of the layer named by the active testplan type in the active SolidWorks
 * document. The command is enabled only when the add-in is licensed.
 */
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using Microsoft.Win32;

using Talratra.Testplan.Common.TestplanTypes;


namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandShowLayer : BaseCommand
    {

        public CommandShowLayer(ISldWorks swxApplication, AddInApplication addinApplication)
            : base(swxApplication, addinApplication)
        {
            DisplayName = Talratra.Testplan.SolidWorks.Properties.Resources.Command_ShowLayer_Name;
            ToolTip = Talratra.Testplan.SolidWorks.Properties.Resources.Command_ShowLayer_ToolTip;
            Hint = Talratra.Testplan.SolidWorks.Properties.Resources.Command_ShowLayer_Hint;
            Position = -1;
            Id = 66116;
            ImageIndex = 15;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandItemTextDisplay_e.swCommandItemText;
            CallbackFunction = "CommandShowLayerExecute";
            EnabledFunction = "CommandShowLayerEnabled";
        }

        public void Execute()
        {
            // If no document is open, or the document has no layer manager, the command does
            // nothing.
            ModelDoc2 document = _swxApplication.ActiveDoc;
            if (document == null) {
                return;
            }
            ILayerMgr lm = document.GetLayerManager();
            if (lm == null) {
                return;
            }
            // The layer name comes from the active type, so switching types changes which layer is
            // toggled. If the document has no such layer, nothing happens.
            Layer layer = lm.GetLayer(TestplanTypeHandler.Instance.ActiveType.Layer);
            if (layer != null) {
                // Each run flips the current state: a hidden layer becomes visible and a visible
                // layer becomes hidden.
                layer.Visible = !layer.Visible;
            }
        }

        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }
        
    }

}
