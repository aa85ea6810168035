/*
 * Holds the SolidWorks application, the add-in and the command-item settings that a derived
 * command fills in its own constructor. AddCommandItem hands those settings to a command group and
 * keeps the index the group returns, so the settings must be set before it is called.
 */
using System.Reflection;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using SolidWorksTools.File;

namespace Talratra.Testplan.SolidWorks.Commands
{
    public abstract class BaseCommand
    {
        protected ISldWorks _swxApplication;
        protected AddInApplication _addinApplication;
 
        public BaseCommand(ISldWorks swxApplication, AddInApplication addinApplication)
        {
            _swxApplication = swxApplication;
            _addinApplication = addinApplication;
        }

        /// <summary>
        /// Passed as the user id of the command item. The two commands here use 66119 and 66118.
        /// </summary>
        public int Id
        {
            get;
            protected set;
        }

        public bool IsFlyout
        {
            get;
            protected set;
        } = false;

        protected string DisplayName
        {
            get;
            set;
        }

        protected int Position
        {
            get;
            set;
        }

        protected string Hint
        {
            get;
            set;
        }

        protected string ToolTip
        {
            get;
            set;
        }

        protected int ImageIndex
        {
            get;
            set;
        }

        /// <summary>
        /// Names of the callback and enable methods, passed as plain strings to AddCommandItem2.
        /// </summary>
        protected string CallbackFunction
        {
            get;
            set;
        }

        protected string EnabledFunction
        {
            get;
            set;
        }

        protected int Options
        {
            get;
            set;
        }

        public int Index
        {
            get;
            protected set;
        }

        public int TextDisplayOptions
        {
            get;
            protected set;
        }

        /// <summary>
        /// The manager, bitmap handler and assembly are not used by this base version. Index stays
        /// 0 until this runs.
        /// </summary>
        public virtual void AddCommandItem(ICommandGroup group, ICommandManager commandManager, BitmapHandler bitmapHandler, Assembly assembly)
        {
            Index = group.AddCommandItem2(DisplayName, Position, Hint, ToolTip, ImageIndex, CallbackFunction, EnabledFunction, Id, Options);
        }
    }
}
