namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Images of the toolbar strips (Icons_20x20.png, Icons_32x32.png) by their index.
    /// </summary>
    public enum CommandIcons
    {
        AutomaticTest = 0
    }
}
