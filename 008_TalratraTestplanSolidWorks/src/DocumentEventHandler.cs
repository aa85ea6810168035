using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks
{
    /// <summary>
    /// Base of the per-document event handlers: keeps the document, the host application and the
    /// add-in's application. Subclasses attach to the events of their kind of document.
    /// </summary>
    public class DocumentEventHandler
    {
        protected SldWorks iSwApp;
        protected ModelDoc2 document;
        protected SwAddin userAddin;
        protected AddInApplication _addInApplication;

        public DocumentEventHandler(ModelDoc2 modDoc, SwAddin addin)
        {
            document = modDoc;
            userAddin = addin;
            iSwApp = (SldWorks)addin.SwApp;
            _addInApplication = addin.AddInApplication;
        }

        public virtual bool AttachEventHandlers()
        {
            return true;
        }

        /// <summary>
        /// Stops tracking the document; subclasses detach their own events first.
        /// </summary>
        public virtual bool DetachEventHandlers()
        {
            userAddin.DetachModelEventHandler(document);
            return true;
        }
    }
}
