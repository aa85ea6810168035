using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks.Handlers
{
    /// <summary>
    /// Assemblies are tracked like the other documents; the add-in handles none of their events.
    /// </summary>
    public class AssemblyEventHandler : DocumentEventHandler
    {
        public AssemblyEventHandler(ModelDoc2 modDoc, SwAddin addin) : base(modDoc, addin)
        {
        }
    }
}
