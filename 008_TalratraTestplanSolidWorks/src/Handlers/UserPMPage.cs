namespace Talratra.Testplan.SolidWorks.Handlers
{
    /// <summary>
    /// Property manager page of the add-in; SwAddin keeps a field of this type but shows no page.
    /// </summary>
    public class UserPMPage
    {
    }
}
