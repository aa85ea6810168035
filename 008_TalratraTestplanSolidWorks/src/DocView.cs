/*
 * Holds one model view together with the add-in, its SolidWorks application and the document
 * handler that owns the view. Its destroy and repaint callbacks do nothing and return 0.
 */
using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks
{
    public class DocView
    {
        private ISldWorks iSwApp;
        private SwAddin userAddin;
        private ModelView mView;
        private DocumentEventHandler parent;

        public DocView(SwAddin addin, IModelView mv, DocumentEventHandler doc)
        {
            userAddin = addin;
            mView = (ModelView)mv;
            iSwApp = userAddin.SwApp;
            parent = doc;
        }

        public int OnDestroy(int destroyType)
        {
            return 0;
        }

        public int OnRepaint(int repaintType)
        {
            return 0;
        }
    }
}
