using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Holds the commands of one SolidWorks toolbar group and registers them in one step through
    /// InitSwxCommandGroup.
    /// </summary>
    public class CommandGroup
    {
        #region Properties

        /// <summary>
        /// Eine Liste mit den Commands der Command-Group.
        /// </summary>
        public List<BaseCommand> Commands { get; private set; } = new List<BaseCommand>();

        #endregion

        #region Konstruktor

        /// <summary>
        /// Konstruktor für die Command-Group.
        /// </summary>
        /// <param name="id">ID der CommandGroup die von Solidworks intern verwendet wird.</param>
        /// <param name="displayName">Der Commandgroup Name der in SolidWorks angezeigt wird.</param>
        /// <param name="toolTip">Der ToolTip der CommandGroup in SolidWorks.</param>
        public CommandGroup(int id, string displayName, string toolTip)
        {
            Id = id;
            DisplayName = displayName;
            ToolTip = toolTip;
        }

        #endregion

        private global::SolidWorks.Interop.sldworks.ICommandGroup _swxGroup = null;

        public int Id { get; private set; }
        public string DisplayName { get; private set; }
        public string ToolTip { get; private set; }

        public global::SolidWorks.Interop.sldworks.ICommandGroup SwxCommandGroup { get { return _swxGroup; } }

        /// <summary>
        /// Diese Methode initialisiert die Command-Group.
        /// </summary>
        /// <param name="commandManager">Der CommandManager von SolidWorks.</param>
        /// <param name="bitmapHandler">Datei Icons-Handler</param>
        public void InitSwxCommandGroup(bool ignorePrevious, global::SolidWorks.Interop.sldworks.ICommandManager commandManager, SolidWorksTools.File.BitmapHandler bitmapHandler, System.Reflection.Assembly assembly)
        {
            int mid = 0;

            // The icon strips are extracted from embedded resources into files, because the group
            // takes file paths; index 0 holds the 20x20 size and index 1 the 32x32 size.
            var cmdIcons = new string[] { bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_20x20.png", assembly)
                                        , bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_32x32.png", assembly) };
            var mainCmdIcons = new string[] { bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_20x20.png", assembly)
                                            , bitmapHandler.CreateFileFromResourceBitmap("Talratra.Testplan.SolidWorks.Icons_32x32.png", assembly) };


            // Commands must be added after the group exists and before Activate, since Activate
            // builds the toolbar from the items present at that time.
            _swxGroup = commandManager.CreateCommandGroup2(Id, DisplayName, ToolTip, "", -1, ignorePrevious, ref mid);
            _swxGroup.IconList = cmdIcons;
            _swxGroup.MainIconList = mainCmdIcons;

            foreach (var command in Commands)
            {
                command.AddCommandItem(_swxGroup, commandManager, bitmapHandler, assembly);
            }

            _swxGroup.HasToolbar = true;
            // The group shows as a toolbar only and has no menu entry.
            _swxGroup.HasMenu = false;
            _swxGroup.Activate();
        }
    }
}
