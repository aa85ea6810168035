// Stand-in for DevExpress WinForms (DevExpress.XtraBars, DevExpress.XtraPrinting): the ribbon form
// (a plain form), the tab pane (a Windows Forms TabControl) and the printing types the code names.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonForm : XtraForm
    {
    }
}

namespace DevExpress.XtraBars.Navigation
{
    public class NavigationPageBase : TabPage
    {
        public string Caption
        {
            get => Text;
            set => Text = value;
        }
    }

    public class TabNavigationPage : NavigationPageBase
    {
    }

    public class TabPaneButtonAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
    }

    /// <summary>A Windows Forms TabControl whose pages are the navigation pages.</summary>
    public class TabPane : TabControl, ISupportInitialize
    {
        public TabPane()
        {
            Pages = new TabPanePages(this);
        }

        public TabPanePages Pages { get; }
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        public TabPaneButtonAppearances AppearanceButton { get; } = new TabPaneButtonAppearances();
        public Size RegularSize { get; set; }

        public NavigationPageBase SelectedPage
        {
            get => SelectedTab as NavigationPageBase;
            set => SelectedTab = value;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public class TabPanePages
    {
        private readonly TabPane owner;

        internal TabPanePages(TabPane owner)
        {
            this.owner = owner;
        }

        public void AddRange(NavigationPageBase[] pages)
        {
            foreach (var page in pages)
                if (!owner.TabPages.Contains(page))
                    owner.TabPages.Add(page);
        }
    }
}

namespace DevExpress.XtraPrinting
{
    /// <summary>Holds the links of a print job; no document is rendered by this stand-in.</summary>
    public class PrintingSystem : Component
    {
        public List<PrintableComponentLink> Links { get; } = new List<PrintableComponentLink>();
    }

    public class PrintableComponentLink : Component
    {
        public bool Landscape { get; set; }
        public object Component { get; set; }

        public void CreateDocument()
        {
        }
    }
}
