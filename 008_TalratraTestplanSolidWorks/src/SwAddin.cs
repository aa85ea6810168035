/*
 * Connects the testplan tools to SOLIDWORKS as a COM add-in. Static functions write the registry
 * keys the host reads to find and start the add-in. ConnectToSW checks the host version, builds
 * the shared AddInApplication, checks the license and registers this instance as the callback
 * target. It then builds the command groups and drawing tab, and attaches event handlers to every
 * open document. The public Execute/Enabled methods forward host callbacks to command objects
 * created in AddCommandMgr. DisconnectFromSW undoes all of this in order, then releases the COM
 * references.
 */
using Norverio.Common;
using Talratra.Testplan.SolidWorks.Commands;
using Talratra.Testplan.SolidWorks.Handlers;
using Talratra.Testplan.SolidWorks.Properties;
using DevExpress.XtraEditors;
using Microsoft.Win32;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using SolidWorks.Interop.swpublished;
using SolidWorksTools;
using SolidWorksTools.File;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using CommandGroup = Talratra.Testplan.SolidWorks.Commands.CommandGroup;

namespace Talratra.Testplan.SolidWorks
{
    [Guid("D73B410A-3713-46bf-901F-2936F817E619")]
    [ComVisible(true)]
    [SwAddin(
        Description = "Talratra.Testplan.SolidWorks",
        Title = "Talratra.Testplan.SolidWorks",
        LoadAtStartup = true
    )]
    public partial class SwAddin : ISwAddin, ISwPEManager
    {
        #region Private Members

        /// <summary>
        /// Host application reference. It is set in ConnectToSW, read by every command and released
        /// and set to null in DisconnectFromSW.
        /// </summary>
        private ISldWorks _swxApplication = null;
        private ICommandManager _commandManager = null;
        /// <summary>
        /// Cookie the host passes to ConnectToSW. It is given back to SetAddinCallbackInfo so
        /// callbacks reach this instance.
        /// </summary>
        private int _addinId = 0;
        /// <summary>
        /// Created lazily in AddCommandMgr and disposed in RemoveCommandMgr. It is shared by all
        /// command groups when their icons are set up.
        /// </summary>
        private BitmapHandler _bitmapHandler;
        /// <summary>
        /// Assembly containing this type. It is passed to each group's InitSwxCommandGroup, which
        /// receives it together with the bitmap handler.
        /// </summary>
        private Assembly _testplanAssembly;

        /// <summary>
        /// Each command object is created once in AddCommandMgr and then reached by the matching
        /// Execute/Enabled callback pair below.
        /// </summary>
        private CommandCreateAutomatic _cmdCreateAutomatic;
        private CommandCreateFree _cmdCreateFree;
        private CommandCreateManual _cmdCreateManual;
        private CommandCreateTable _cmdCreateTable;
        private CommandDeleteAll _cmdDeleteAll;
        private CommandCopyToLayer _cmdCopyToLayer;
        private CommandEdit _cmdEdit;
        private CommandEditTestplanTypes _cmdEditTestplanTypes;
        private CommandExport _cmdExport;
        private CommandFeedback _cmdFeedback;
        private CommandHelp _cmdHelp;
        private CommandInfo _cmdInfo;
        private CommandOptions _cmdOptions;
        private CommandProjectParameter _cmdProjectParameter;
        private CommandRefresh _cmdRefresh;
        private CommandRefreshRenumber _cmdRefreshRenumber;

        private CommandShowLayer _cmdShowLayer;

        /// <summary>
        /// One instance serves all ten TestplanTypeItemCallback methods, each of which passes its
        /// own fixed item number.
        /// </summary>
        private CommandSelectTestplan _commandSelectTestplan;

        /// <summary>
        /// Receives the token object returned by SetPartnerKey in IdentifyToSW.
        /// </summary>
        private object _tokenobj = null;

        /// <summary>
        /// Filled in AddCommandMgr in the order the groups are created. This order decides the
        /// order of the tab boxes, and RemoveCommandMgr walks it to remove each group by Id.
        /// </summary>
        private List<CommandGroup> _commandGroups = new List<CommandGroup>();

        private CommandShowTestSteps _commandShowTestSteps;
        private CommandCreateTable _commandCreateTable;
        private FlyoutGroup flyoutGroup;

        /// <summary>
        /// Maps each tracked ModelDoc2 to its DocumentEventHandler. The Contains checks on this
        /// table stop a document from getting a second handler.
        /// </summary>
        private Hashtable openDocs = new Hashtable();
        /// <summary>
        /// The host application cast to the concrete SldWorks class, set in ConnectToSW.
        /// </summary>
        private SldWorks SwEventPtr = null;
        private UserPMPage ppage = null;
        #endregion

        #region Properties

        /// <summary>
        /// Allows access to the SOLIDWORKS application.
        /// </summary>
        /// <value>The SOLIDWORKS application.</value>
        public ISldWorks SwApp
        {
            get { return _swxApplication; }
        }


        /// <summary>
        /// Allows access to the SOLIDWORKS command manager.
        /// </summary>
        /// <value>The SOLIDWORKS command manager.</value>
        public ICommandManager CmdMgr
        {
            get { return _commandManager; }
        }


        /// <summary>
        /// Allows access to the opened documents
        /// </summary>
        public Hashtable OpenDocs
        {
            get { return openDocs; }
        }


        /// <summary>
        /// Created in ConnectToSW before the license check and the commands, because both read it.
        /// Every command receives the same instance.
        /// </summary>
        internal AddInApplication AddInApplication { get; private set; }
        #endregion
        #region Constructor

        /// <summary>
        /// Hooks assembly resolution when the object is built, so dependencies stored next to the
        /// add-in can be loaded before and during ConnectToSW.
        /// </summary>
        public SwAddin()
        {
            AppDomain currentDomain = AppDomain.CurrentDomain;
            currentDomain.AssemblyResolve += Domain_AssemblyResolve;
        }

        #endregion


        #region SolidWorks Registration

        /// <summary>
        /// Run during COM registration. It writes an HKLM key so the host lists the add-in, and an
        /// HKCU key that controls loading at startup. Both keys are named from the type's GUID in
        /// braces.
        /// </summary>
        [ComRegisterFunction]
        public static void RegisterFunction(Type t)
        {
            #region Get Custom Attribute: SwAddinAttribute
            SwAddinAttribute SWattr = null;
            Type type = typeof(SwAddin);

            // Reads the first SwAddinAttribute on SwAddin. If none is found, SWattr stays null and
            // the first property access below throws a NullReferenceException, which the first
            // catch reports.
            foreach (System.Attribute attr in type.GetCustomAttributes(false))
            {
                if (attr is SwAddinAttribute)
                {
                    SWattr = attr as SwAddinAttribute;
                    break;
                }
            }
            #endregion

            try
            {
                #region Add COM keys and Value for Add-In UI in SOLIDWORKS
                RegistryKey hklm = Registry.LocalMachine;
                RegistryKey hkcu = Registry.CurrentUser;

                string keyname = "SOFTWARE\\SolidWorks\\Addins\\{" + t.GUID.ToString() + "}";
                RegistryKey addinkey = hklm.CreateSubKey(keyname);
                // Writes the key's default value as 0.
                addinkey.SetValue(null, 0);

                addinkey.SetValue("Description", SWattr.Description);
                addinkey.SetValue("Title", SWattr.Title);

                // Set the AddInType management device to 2 for .Net add-ins.
                addinkey.SetValue("DesktopAddinType", 2);

                // The startup key is written under the current user, so the load-at-startup choice
                // applies per user.
                keyname = "Software\\SolidWorks\\AddInsStartup\\{" + t.GUID.ToString() + "}";
                addinkey = hkcu.CreateSubKey(keyname);
                // With LoadAtStartup = true on the class, Convert.ToInt32 writes 1 as a DWORD.
                // False would write 0.
                addinkey.SetValue(null, Convert.ToInt32(SWattr.LoadAtStartup), RegistryValueKind.DWord);
                #endregion
            }
            catch (NullReferenceException nl)
            {
                // Reached when the attribute is missing. Other errors, such as no write access to
                // HKLM, fall through to the general catch below.
                Console.WriteLine("There was a problem registering this dll: SWattr is null. \n\"" + nl.Message + "\"");
                MessageBox.Show("There was a problem registering this dll: SWattr is null.\n\"" + nl.Message + "\"");
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);

                MessageBox.Show("There was a problem registering the function: \n\"" + e.Message + "\"");
            }
        }


        /// <summary>
        /// Run during COM unregistration. It deletes the same two keys that RegisterFunction
        /// creates.
        /// </summary>
        [ComUnregisterFunction]
        public static void UnregisterFunction(Type t)
        {
            try
            {
                #region Remove COM Keys for Add-In
                RegistryKey hklm = Registry.LocalMachine;
                RegistryKey hkcu = Registry.CurrentUser;

                string keyname = "SOFTWARE\\SolidWorks\\Addins\\{" + t.GUID.ToString() + "}";
                // DeleteSubKey throws if the key does not exist. Any error is shown in a message
                // box rather than failing unregistration.
                hklm.DeleteSubKey(keyname);

                keyname = "Software\\SolidWorks\\AddInsStartup\\{" + t.GUID.ToString() + "}";
                hkcu.DeleteSubKey(keyname);
                #endregion
            }
            catch (NullReferenceException nl)
            {
                Console.WriteLine("There was a problem unregistering this dll: " + nl.Message);
                MessageBox.Show("There was a problem unregistering this dll: \n\"" + nl.Message + "\"");
            }
            catch (Exception e)
            {
                Console.WriteLine("There was a problem unregistering this dll: " + e.Message);
                MessageBox.Show("There was a problem unregistering this dll: \n\"" + e.Message + "\"");
            }
        }

        #endregion

        #region ISwPEManager Implementation

        /// <summary>
        /// Partner entitlement callback. It hands the partner key to the class factory and logs the
        /// returned status and whether a token came back.
        /// </summary>
        public void IdentifyToSW(object ClassFactory)
        {
            Console.WriteLine("ISwPEManager::IdentifyToSW entered");

            var factory = (SwPEClassFactory)ClassFactory;
            // The return value is a set of swPartnerEntitlementStatus_e flags, and the token comes
            // back through the out parameter into _tokenobj.
            int retVal = factory.SetPartnerKey("<PARTNER_KEY>", out _tokenobj);
            string strRetVal = GetStatusName((swPartnerEntitlementStatus_e)retVal);
            string tokenObjCheck = _tokenobj == null ? "NULL" : "VALID";
            Console.WriteLine($"ISwPEClassFactory::SetPartnerKey returned {strRetVal}. Token Object is {tokenObjCheck}.");

            Console.WriteLine("ISwPEManager::IdentifyToSW exiting");
        }

        /// <summary>
        /// Builds a readable name from the status flags by joining the names of all enum members
        /// whose bits are set. For example, two set flags A and B give "A | B".
        /// </summary>
        private string GetStatusName(swPartnerEntitlementStatus_e status)
        {
            string sName = "";

            Type t = status.GetType();
            System.Array arr = Enum.GetValues(t);
            foreach (swPartnerEntitlementStatus_e e in arr)
            {
                // An enum member whose value is 0 can never pass this test, so it never appears in
                // a combined name.
                if ((status & e) != 0)
                {
                    if (sName.Length > 0)
                    {
                        sName += " | ";
                    }

                    sName += Enum.GetName(t, e);
                }
            }

            // No flag set means the status was 0, which is reported as "swPESuccess".
            if (sName.Length == 0)
            {
                sName = "swPESuccess";
            }

            return sName;
        }

        #endregion
        #region ISwAddin Implementation

        /// <summary>
        /// Called by the host when the add-in loads. The steps must run in this order: host
        /// reference, version check, AddInApplication, license, callback registration, command
        /// manager, commands, then document events.
        /// </summary>
        public bool ConnectToSW(object ThisSW, int cookie)
        {
            try
            {
                _swxApplication = (ISldWorks)ThisSW;

                _addinId = cookie;
                var version = _swxApplication.RevisionNumber();
                // Keeps only the major number. For example, RevisionNumber "31.2.0" becomes "31".
                version = version.Substring(0, version.IndexOf("."));
                // An unparsable major number, or one above 32, shows an error and returns false
                // before anything is created.
                if (!long.TryParse(version, out long v) || v > 32)
                {
                    XtraMessageBox.Show(Resources.Message_Error_InvalidVersion, Resources.Message_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return false;
                }

                AddInApplication = new AddInApplication(_swxApplication);
                // CheckLicense reads AddInApplication, so it has to be created first. The result
                // is stored for the commands to read.
                AddInApplication.IsLicensed = CheckLicense();
                
                // Registers this instance as the callback target, so the public Execute/Enabled
                // methods below can be invoked by the host.
                _swxApplication.SetAddinCallbackInfo(0, this, _addinId);

                // AddCommandMgr needs this command manager, so it must be assigned before that
                // call.
                _commandManager = _swxApplication.GetCommandManager(cookie);

                AddCommandMgr();

                SwEventPtr = (SldWorks)_swxApplication;

                // Starts with an empty table so AttachEventHandlers creates a handler for every
                // document that is already open.
                openDocs = new Hashtable();

                AttachEventHandlers();
            }
            catch (Exception ex)
            {
                // Any exception during connection is shown as its full text in a message box.
                MessageBox.Show(ex.ToString());
            }

            return true;
        }

        /// <summary>
        /// Reverse of ConnectToSW. Commands and event handlers are removed while the command
        /// manager and application are still valid, and only then are the COM references released.
        /// </summary>
        public bool DisconnectFromSW()
        {
            RemoveCommandMgr();
            DetachEventHandlers();

            // ReleaseComObject drops the runtime wrapper's reference, so the field is set to null
            // next to keep it from being used again.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_commandManager);

            _commandManager = null;
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_swxApplication);
            _swxApplication = null;
            //The addin _must_ call GC.Collect here in order to retrieve all managed code pointers 
            GC.Collect();
            GC.WaitForPendingFinalizers();

            // A second collect and finalizer wait collects objects that became unreachable only
            // after the first round of finalizers ran.
            GC.Collect();
            GC.WaitForPendingFinalizers();

            // Display wants to repaint
            Application.DoEvents();
            Application.DoEvents();
            Application.DoEvents();
            Application.DoEvents();

            return true;
        }

        /// <summary>
        /// Returns false without asking the license manager when the hash of the common license
        /// assembly file differs from the fixed hash below. Otherwise it checks the product license
        /// and saves the license settings.
        /// </summary>
        private bool CheckLicense()
        {
            bool result = false;
            string localCommonLicenseHash = FileTools.FileHash(AddInApplication.SettingsHandler.CommonLicenseAssembly);
            // The file's hash is compared as a string against the expected value. Any difference,
            // including a different file at that path, counts as a failure.
            if ("5ACCF7AB807B09DCF361954C6A0FD8FC1F2D312EFBAC2E3ADC93996298E5CFD8A6F71FCB33BFFF423ADD54EEC2548D64E447AF571E78DC1AF5036B547C1316B9" != FileTools.FileHash(AddInApplication.SettingsHandler.CommonLicenseAssembly))
            {
                XtraMessageBox.Show(Resources.Message_Error_CommonLicenseError, Resources.Message_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
            else
            {
                // Checks the license for the product code "RTTPSWX", then saves the license
                // settings whatever the result.
                result = AddInApplication.LicenseManager.CheckLicense("RTTPSWX");
                AddInApplication.SettingsHandler.SaveLicenseSettings();
                return result;
            }
        }

        /// <summary>
        /// Resolves assemblies the runtime cannot find. It looks first in the host's startup
        /// folder, then in the folder holding this add-in. It returns null if neither folder has a
        /// matching dll.
        /// </summary>
        private Assembly Domain_AssemblyResolve(Object sender, ResolveEventArgs args)
        {
            Assembly myAssembly = null;

            AssemblyName objAssemblyName = new AssemblyName(args.Name);

            string assemblySearchPath = Application.StartupPath;
            myAssembly = GetAssembly(assemblySearchPath, objAssemblyName);
            if (myAssembly == null)
            {
                // Fallback to the directory of the executing assembly, where the add-in's own
                // dependencies are stored.
                Assembly MyAssembly = Assembly.GetExecutingAssembly();
                assemblySearchPath = Path.GetDirectoryName(MyAssembly.Location);
                myAssembly = GetAssembly(assemblySearchPath, objAssemblyName);
            }

            return myAssembly;
        }

        /// <summary>
        /// Maps an assembly name to "&lt;name&gt;.dll" in the search path and loads it if the file
        /// exists. Satellite resource assemblies are looked for in a "de" subfolder when the UI
        /// language is German.
        /// </summary>
        private Assembly GetAssembly(string assemblySearchPath, AssemblyName name)
        {
            Assembly myAssembly = null;

            string strTmp = assemblySearchPath;
            // For example, with a German UI, "Foo.resources" is looked for as
            // searchPath\de\Foo.resources.dll, while "Foo" is looked for as searchPath\Foo.dll.
            if (string.Equals(CultureInfo.CurrentUICulture.TwoLetterISOLanguageName, "DE", StringComparison.OrdinalIgnoreCase))
            {
                strTmp = Path.Combine(strTmp, "de");
            }

            var extension = Path.GetExtension(name.Name);
            string strTempAssemblyPath;
            // Path.GetExtension takes the text after the last dot of the simple name, so only
            // names ending in ".resources" (compared case-sensitively) use the culture folder.
            if (string.Equals(extension, ".resources"))
            {
                strTempAssemblyPath = Path.Combine(strTmp, name.Name + ".dll");
            }
            else
            {
                strTempAssemblyPath = Path.Combine(assemblySearchPath, name.Name + ".dll");
            }

            if (File.Exists(strTempAssemblyPath))
            {
                try
                {
                    // Load errors are swallowed and null is returned, so the resolver can go on to
                    // the next folder.
                    myAssembly = Assembly.LoadFrom(strTempAssemblyPath);
                }
                catch (Exception)
                {
                }

            }
            return myAssembly;
        }

        #endregion



        #region UI Methods

        /// <summary>
        /// Creates the CommandManager.
        /// </summary>
        public void AddCommandMgr()
        {
            var baseCommands = new List<BaseCommand>();

            // dimension commands
            var dimensionCommandGroup = new CommandGroup(77100, Resources.Group_Dimensions_Name, Resources.Group_Dimensions_ToolTip);
            // Groups are added to _commandGroups in this order (dimensions, testplan type, table,
            // quality system, options), and the tab boxes later follow the same order.
            _commandGroups.Add(dimensionCommandGroup);

            // Every command gets the same host application and AddInApplication. Its position in a
            // group's Commands list is the order in which it is shown.
            _cmdCreateAutomatic = new CommandCreateAutomatic(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdCreateAutomatic);
            dimensionCommandGroup.Commands.Add(_cmdCreateAutomatic);

            _cmdCreateManual = new CommandCreateManual(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdCreateManual);
            dimensionCommandGroup.Commands.Add(_cmdCreateManual);

            _cmdCreateFree = new CommandCreateFree(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdCreateFree);
            dimensionCommandGroup.Commands.Add(_cmdCreateFree);

            _cmdRefresh = new CommandRefresh(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdRefresh);
            dimensionCommandGroup.Commands.Add(_cmdRefresh);

            _cmdRefreshRenumber = new CommandRefreshRenumber(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdRefreshRenumber);
            dimensionCommandGroup.Commands.Add(_cmdRefreshRenumber);

            _cmdDeleteAll = new CommandDeleteAll(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdDeleteAll);
            dimensionCommandGroup.Commands.Add(_cmdDeleteAll);

            _cmdCopyToLayer = new CommandCopyToLayer(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdCopyToLayer);
            dimensionCommandGroup.Commands.Add(_cmdCopyToLayer);

            _cmdEdit = new CommandEdit(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdEdit);
            dimensionCommandGroup.Commands.Add(_cmdEdit);

            _commandShowTestSteps = new CommandShowTestSteps(_swxApplication, AddInApplication);
            baseCommands.Add(_commandShowTestSteps);
            dimensionCommandGroup.Commands.Add(_commandShowTestSteps);

            // Created here, before its own group, because CommandEditTestplanTypes takes it as a
            // constructor argument. It is added to the options group further down.
            _cmdOptions = new CommandOptions(_swxApplication, AddInApplication);


            // testplan type commands
            var testplanTypeCommandGroup = new CommandGroup(77104, Resources.Group_TestplanType_Name, Resources.Group_TestplanType_ToolTip);
            _commandGroups.Add(testplanTypeCommandGroup);

            // Receives the options command created above, so both refer to the same instance.
            _cmdEditTestplanTypes = new CommandEditTestplanTypes(_swxApplication, AddInApplication, _cmdOptions);
            baseCommands.Add(_cmdEditTestplanTypes);
            testplanTypeCommandGroup.Commands.Add(_cmdEditTestplanTypes);

            _commandSelectTestplan = new CommandSelectTestplan(_swxApplication, AddInApplication);
            baseCommands.Add(_commandSelectTestplan);
            testplanTypeCommandGroup.Commands.Add(_commandSelectTestplan);

            _cmdShowLayer = new CommandShowLayer(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdShowLayer);
            testplanTypeCommandGroup.Commands.Add(_cmdShowLayer);


            // table commands
            var tableCommandGroup = new CommandGroup(77101, Resources.Group_Table_Name, Resources.Group_Table_ToolTip);
            _commandGroups.Add(tableCommandGroup);

            _commandCreateTable = new CommandCreateTable(_swxApplication, AddInApplication);
            baseCommands.Add(_commandCreateTable);
            tableCommandGroup.Commands.Add(_commandCreateTable);


            // quality system commands
            var qualitySystemCommandGroup = new CommandGroup(77102, Resources.Group_QS_Name, Resources.Group_QS_ToolTip);
            _commandGroups.Add(qualitySystemCommandGroup);

            _cmdProjectParameter = new CommandProjectParameter(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdProjectParameter);
            qualitySystemCommandGroup.Commands.Add(_cmdProjectParameter);

            _cmdExport = new CommandExport(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdExport);
            qualitySystemCommandGroup.Commands.Add(_cmdExport);



            // options commands
            var optionsCommandGroup = new CommandGroup(77103, Resources.Group_Options_Name, Resources.Group_Options_ToolTip);
            _commandGroups.Add(optionsCommandGroup);

            // Reuses the _cmdOptions instance created earlier instead of creating a second one.
            baseCommands.Add(_cmdOptions);
            optionsCommandGroup.Commands.Add(_cmdOptions);

            _cmdFeedback = new CommandFeedback(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdFeedback);
            optionsCommandGroup.Commands.Add(_cmdFeedback);

            _cmdHelp = new CommandHelp(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdHelp);
            optionsCommandGroup.Commands.Add(_cmdHelp);

            _cmdInfo = new CommandInfo(_swxApplication, AddInApplication);
            baseCommands.Add(_cmdInfo);
            optionsCommandGroup.Commands.Add(_cmdInfo);

            #region Setup CommandGroup
            // add main command group
            if (_bitmapHandler == null)
            {
                // Created only once, even if AddCommandMgr runs again. The same holds for
                // _testplanAssembly below.
                _bitmapHandler = new BitmapHandler();
            }
            if (_testplanAssembly == null)
            {
                _testplanAssembly = Assembly.GetAssembly(GetType());
            }

            // Becomes true if any group has no stored data or has a changed set of command IDs. In
            // that case the drawing tab is rebuilt.
            bool dirty = false;
            foreach (CommandGroup group in _commandGroups)
            {
                bool ignorePreviousVersion = false;
                object storedIDs;
                // Asks the host for the command IDs it stored for this group Id. The result is
                // false if nothing is stored.
                bool getDataResult = _commandManager.GetGroupDataFromRegistry(group.Id, out storedIDs);
                int[] addinIDs = (from c in @group.Commands
                                  select c.Id).ToArray();

                if (getDataResult)
                {
                    // Changed IDs make the group ignore the previous layout and mark the tab for
                    // rebuilding.
                    if (!CompareIDs((int[])storedIDs, addinIDs))
                    {  //see if the differences between the saved command IDs and the current command IDs
                        ignorePreviousVersion = true;             //Set to true if IDs have changed
                        dirty = true;
                    }
                }
                else
                {
                    // With no stored data, the tab is rebuilt, but ignorePreviousVersion stays
                    // false for this group.
                    dirty = true;
                }
                // Must run before the tab is built, because the loop below reads
                // group.SwxCommandGroup to turn command indexes into host command IDs.
                group.InitSwxCommandGroup(ignorePreviousVersion, _commandManager, _bitmapHandler, _testplanAssembly);
            }

            // create toolbar, commandtab and menus
            var cmdGroupCommandTab = _commandManager.GetCommandTab((int)swDocumentTypes_e.swDocDRAWING, "Talratra.Testplan");
            // An existing tab is kept when nothing changed. Otherwise it is removed, and the null
            // below causes it to be recreated.
            if (cmdGroupCommandTab != null & dirty)
            {
                var removedCommandTab = _commandManager.RemoveCommandTab(cmdGroupCommandTab);
                cmdGroupCommandTab = null;
            }
            // The tab is created for drawing documents only and gets one tab box per command
            // group.
            if (cmdGroupCommandTab == null)
            {
                cmdGroupCommandTab = _commandManager.AddCommandTab((int)swDocumentTypes_e.swDocDRAWING, "Talratra.Testplan");

                foreach (var group in _commandGroups)
                {
                    var cmdGroupCommandTabBox = cmdGroupCommandTab.AddCommandTabBox();

                    var indexes = new List<int>();
                    group.Commands.ForEach(c =>
                    {
                        // Flyout commands are added by their own Id. Other commands are added by
                        // the ID the host gave them within the group, looked up through their
                        // Index.
                        if (c.IsFlyout)
                        {
                            indexes.Add(c.Id);
                        }
                        else
                        {
                            indexes.Add(group.SwxCommandGroup.get_CommandID(c.Index));
                        }
                    });
                    int[] ids = indexes.ToArray();

                    // Text display options in the same command order, so ids[i] and array[i]
                    // describe the same command.
                    int[] array = (from c in @group.Commands
                                      select c.TextDisplayOptions).ToArray();

                    var result = cmdGroupCommandTabBox.AddCommands(ids, array);
                }
            }
            #endregion
        }

        /// <summary>
        /// Removes the CommandManager.
        /// </summary>
        public void RemoveCommandMgr()
        {
            // Frees the icon resources first, then removes every group by the same Id used when it
            // was created.
            _bitmapHandler.Dispose();

            foreach (CommandGroup group in _commandGroups)
            {
                _commandManager.RemoveCommandGroup(group.Id);
            }
        }

        /// <summary>
        /// Returns true when both arrays hold the same IDs in any order, with duplicates counted.
        /// For example, {3,1,2} and {1,2,3} match, while {1,2} and {1,2,3} do not because their
        /// counts differ.
        /// </summary>
        public bool CompareIDs(int[] storedIDs, int[] addinIDs)
        {
            //See if the ids stored in the registry and the ids in the current SW session are the same
            List<int> storedList = new List<int>(storedIDs);
            List<int> addinList = new List<int>(addinIDs);

            addinList.Sort();
            storedList.Sort();

            // Different lengths can never match. Equal lengths are compared position by position
            // after sorting.
            if (addinList.Count != storedList.Count)
            {
                return false;
            }
            else
            {
                for (int i = 0; i < addinList.Count; i++)
                {
                    if (addinList[i] != storedList[i])
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        #region menu actions
        /// <summary>
        /// Host callbacks. Each Execute method runs its command. Each Enabled method returns
        /// Convert.ToInt32 of CanExecute, which is 1 when the command can run and 0 when it cannot.
        /// </summary>
        public void CommandCreateAutomaticExecute()
        {
            _cmdCreateAutomatic.Execute();
        }

        public int CommandCreateAutomaticEnabled()
        {
            return Convert.ToInt32(_cmdCreateAutomatic.CanExecute());
        }

        public void CommandCreateFreeExecute()
        {
            _cmdCreateFree.Execute();
        }

        public int CommandCreateFreeEnabled()
        {
            return Convert.ToInt32(_cmdCreateFree.CanExecute());
        }

        public void CommandCreateManualExecute()
        {
            _cmdCreateManual.Execute();
        }

        public int CommandCreateManualEnabled()
        {
            return Convert.ToInt32(_cmdCreateManual.CanExecute());
        }

        public void CommandRefreshExecute()
        {
            _cmdRefresh.Execute();
        }

        public int CommandRefreshEnabled()
        {
            return Convert.ToInt32(_cmdRefresh.CanExecute());
        }

        public void CommandRefreshRenumberExecute()
        {
            _cmdRefreshRenumber.Execute();
        }

        public int CommandRefreshRenumberEnabled()
        {
            return Convert.ToInt32(_cmdRefreshRenumber.CanExecute());
        }

        public void CommandDeleteAllExecute()
        {
            _cmdDeleteAll.Execute();
        }

        public int CommandDeleteAllEnabled()
        {
            return Convert.ToInt32(_cmdDeleteAll.CanExecute());
        }

        public void CommandCopyToLayerExecute()
        {
            _cmdCopyToLayer.Execute();
        }

        public int CommandCopyToLayerEnabled()
        {
            return Convert.ToInt32(_cmdCopyToLayer.CanExecute());
        }

        public void CommandEditExecute()
        {
            _cmdEdit.Execute();
        }

        public int CommandEditEnabled()
        {
            return Convert.ToInt32(_cmdEdit.CanExecute());
        }

        public void CommandCreateTableExecute()
        {
            _commandCreateTable.Execute();
        }

        public int CommandCreateTableEnabled()
        {
            return Convert.ToInt32(_commandCreateTable.CanExecute());
        }

        public void CommandProjectParameterExecute()
        {
            _cmdProjectParameter.Execute();
        }

        public int CommandProjectParameterEnabled()
        {
            return Convert.ToInt32(_cmdProjectParameter.CanExecute());
        }

        public void CommandExportExecute()
        {
            _cmdExport.Execute();
        }

        public int CommandExportEnabled()
        {
            return Convert.ToInt32(_cmdExport.CanExecute());
        }

        public void CommandOptionsExecute()
        {
            _cmdOptions.Execute();
        }

        public int CommandOptionsEnabled()
        {
            return Convert.ToInt32(_cmdOptions.CanExecute());
        }

        public void CommandFeedbackExecute()
        {
            _cmdFeedback.Execute();
        }

        public int CommandFeedbackEnabled()
        {
            return Convert.ToInt32(_cmdFeedback.CanExecute());
        }

        public void CommandHelpExecute()
        {
            _cmdHelp.Execute();
        }

        public int CommandHelpEnabled()
        {
            return Convert.ToInt32(_cmdHelp.CanExecute());
        }

        public void CommandInfoExecute()
        {
            _cmdInfo.Execute();
        }

        public int CommandInfoEnabled()
        {
            return Convert.ToInt32(_cmdInfo.CanExecute());
        }

        public void CommandEditTestplanTypesExecute()
        {
            _cmdEditTestplanTypes.Execute();
        }

        public int CommandEditTestplanTypesEnabled()
        {
            return Convert.ToInt32(_cmdEditTestplanTypes.CanExecute());
        }

        public void CommandShowLayerExecute()
        {
            _cmdShowLayer.Execute();
        }

        public int CommandShowLayerEnabled()
        {
            return Convert.ToInt32(_cmdShowLayer.CanExecute());
        }

        /// <summary>
        /// One callback per item of the testplan type selector. Each passes its fixed 1-based
        /// number (1 to 10) to the shared select command.
        /// </summary>
        public void TestplanTypeItemCallback1()
        {
            _commandSelectTestplan.Execute(1);
        }
        public void TestplanTypeItemCallback2()
        {
            _commandSelectTestplan.Execute(2);
        }
        public void TestplanTypeItemCallback3()
        {
            _commandSelectTestplan.Execute(3);
        }
        public void TestplanTypeItemCallback4()
        {
            _commandSelectTestplan.Execute(4);
        }
        public void TestplanTypeItemCallback5()
        {
            _commandSelectTestplan.Execute(5);
        }
        public void TestplanTypeItemCallback6()
        {
            _commandSelectTestplan.Execute(6);
        }
        public void TestplanTypeItemCallback7()
        {
            _commandSelectTestplan.Execute(7);
        }
        public void TestplanTypeItemCallback8()
        {
            _commandSelectTestplan.Execute(8);
        }
        public void TestplanTypeItemCallback9()
        {
            _commandSelectTestplan.Execute(9);
        }
        public void TestplanTypeItemCallback10()
        {
            _commandSelectTestplan.Execute(10);
        }

        /// <summary>
        /// Shared enable callback for all ten testplan type items.
        /// </summary>
        public int TestplanTypeItemUpdateCallback()
        {
            return Convert.ToInt32(_commandSelectTestplan.CanExecute());
        }

        /// <summary>
        /// Refreshes the selector's item list through UpdateItems instead of running a selection.
        /// </summary>
        public void SelectTestplanCallback()
        {
            _commandSelectTestplan.UpdateItems();
        }

        public int SelectTestplanEnabled()
        {
            return Convert.ToInt32(_commandSelectTestplan.CanExecute());
        }

        public void CommandCommandShowTestStepseExecute()
        {
            _commandShowTestSteps.Execute();
        }

        public int CommandCommandShowTestStepsEnabled()
        {
            return Convert.ToInt32(_commandShowTestSteps.CanExecute());
        }

        #endregion
        #endregion



        #region Event Methods
        /// <summary>
        /// Hooks application-level events first, then gives each open document its own handler.
        /// </summary>
        public bool AttachEventHandlers()
        {
            AttachSwEvents();
            //Listen for events on all currently open docs
            AttachEventsToAllDocuments();
            return true;
        }

        public void AttachEventsToAllDocuments()
        {
            // Walks the host's document chain from GetFirstDocument through GetNext. Documents
            // already in openDocs are skipped, so calling this again only adds new ones.
            var modelDoc = (ModelDoc2)_swxApplication.GetFirstDocument();
            while (modelDoc != null)
            {
                if (!openDocs.Contains(modelDoc))
                {
                    AttachModelDocEventHandler(modelDoc);
                }
                modelDoc = (ModelDoc2)modelDoc.GetNext();
            }
        }

        /// <summary>
        /// Creates a handler that matches the document type, attaches its events, and records it in
        /// openDocs. Returns false for null or unsupported types, and true for new or already
        /// tracked documents.
        /// </summary>
        public bool AttachModelDocEventHandler(ModelDoc2 modDoc)
        {
            if (modDoc == null)
                return false;

            DocumentEventHandler docHandler = null;
            if (!openDocs.Contains(modDoc))
            {
                // ModelDoc2.GetType returns the host's document type as an int, compared here
                // against swDocumentTypes_e.
                switch (modDoc.GetType())
                {
                    case (int)swDocumentTypes_e.swDocPART:
                        {
                            docHandler = new PartEventHandler(modDoc, this);
                            break;
                        }
                    case (int)swDocumentTypes_e.swDocASSEMBLY:
                        {
                            docHandler = new AssemblyEventHandler(modDoc, this);
                            break;
                        }
                    case (int)swDocumentTypes_e.swDocDRAWING:
                        {
                            docHandler = new DrawingEventHandler(modDoc, this);
                            break;
                        }
                    default:
                        // Unsupported documents are not added to openDocs, so later scans try them
                        // again and return false again.
                        return false; //Unsupported document type
                }
                // Events are attached before the document is recorded, so a document in openDocs
                // always has an attached handler.
                docHandler.AttachEventHandlers();
                openDocs.Add(modDoc, docHandler);
            }
            return true;
        }

        /// <summary>
        /// Removes the document's entry from openDocs. A later AttachModelDocEventHandler for the
        /// same document then creates a new handler.
        /// </summary>
        public bool DetachModelEventHandler(ModelDoc2 modDoc)
        {
            DocumentEventHandler docHandler = (DocumentEventHandler)openDocs[modDoc];
            openDocs.Remove(modDoc);
            modDoc = null;
            docHandler = null;
            return true;
        }

        /// <summary>
        /// Unhooks application events, then asks every tracked document handler to detach. The
        /// openDocs entries themselves are not removed here.
        /// </summary>
        public bool DetachEventHandlers()
        {
            DetachSwEvents();
            //Close events on all currently open docs
            DocumentEventHandler docHandler;
            int numKeys = openDocs.Count;
            object[] keys = new object[numKeys];
            //Remove all document event handlers
            openDocs.Keys.CopyTo(keys, 0);
            foreach (ModelDoc2 key in keys)
            {
                docHandler = (DocumentEventHandler)openDocs[key];
                docHandler.DetachEventHandlers();
                docHandler = null;
            }
            return true;
        }
        /// <summary>
        /// On a document change, the project data in AddInApplication is reloaded. It returns 0 to
        /// the host.
        /// </summary>
        public int OnDocChange()
        {
            AddInApplication.ProjectHandler.LoadData();
            return 0;
        }

        public int OnDocLoad(string docTitle, string docPath)
        {
            return 0;
        }

        /// <summary>
        /// After a file opens, the document chain is scanned again, so only the newly opened
        /// documents get handlers.
        /// </summary>
        int FileOpenPostNotify(string FileName)
        {
            AttachEventsToAllDocuments();
            return 0;
        }

        /// <summary>
        /// A new document gets a handler through the same full scan that FileOpenPostNotify uses.
        /// </summary>
        public int OnFileNew(object newDoc, int docType, string templateName)
        {
            AttachEventsToAllDocuments();
            return 0;
        }

        public int OnModelChange()
        {
            return 0;
        }
        #endregion
    }
}
