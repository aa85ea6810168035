// Host start for the SolidWorks add-in: SolidWorksHost <drawing file> [add-in assembly].
using System;
using System.IO;
using System.Windows.Forms;

namespace SolidWorksHost
{
    internal static class Program
    {
        [STAThread]
        private static void Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("usage: SolidWorksHost <drawing file> [add-in assembly]");
                return;
            }
            // Add-in given by path; SolidWorks itself finds add-ins through registry entries.
            var addin = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Talratra.Testplan.SolidWorks.dll");
            Application.EnableVisualStyles();
            Application.Run(new HostForm(Path.GetFullPath(args[0]), Path.GetFullPath(addin)));
        }
    }
}
