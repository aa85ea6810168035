/*
 * Event handler for part documents that keeps its document as a PartDoc. On destroy it detaches
 * its handlers, and its new-selection callback does nothing.
 */
using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks
{
    public class PartEventHandler : DocumentEventHandler
    {
        private PartDoc doc;

        public PartEventHandler(ModelDoc2 modDoc, SwAddin addin) : base(modDoc, addin)
        {
            doc = (PartDoc)document;
        }

        public int OnDestroy()
        {
            DetachEventHandlers();

            return 0;
        }

        public int OnNewSelection()
        {
            return 0;
        }
    }
}
