/*
 * Holds constants and a few static values that the whole add-in shares: licensing identifiers,
 * stamp size and appearance, layer and storage names, settings keys, metadata keys and command
 * IDs. Most members are const, so their values are compiled into the code that uses them.
 */
using System.Drawing;

namespace Talratra.Testplan.SolidWorks
{
    public class Constants
    {
        public const string HELP_URL = "http://wiki.example/doku.php?id=de:testplanswx:20:start";
        public const long SUPPORTED_VERSION = 32;

        /// <summary>
        /// Unlike the const members, this is a plain static array, so any code can replace the
        /// reference or change its bytes at runtime.
        /// </summary>
        public static byte[] LICKEY = new byte[]
        {
            0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00
        };

        public const string PRODUCTCODE = "RTTPSWX";
        public const string LICLOCAL_HASH = "LICLOCAL_HASH_PLACEHOLDER";
        public const string LICCOMMON_HASH = "LICCOMMON_HASH_PLACEHOLDER";

        public const string WEBSERVICEURL = "https://license.example/";

        /// <summary>
        /// Prefix for stamp names. The constants after it set the stamp's radius, font size, insert
        /// offset and arrow drawing.
        /// </summary>
        public const string STAMP_NAME = "VDA_Stamp_";
        public const double STAMP_RADIUS = 2.5;
        public const double STAMP_FONTSIZE = 2.0;
        public const double STAMP_INSERT_DELTA_X = 5;
        public const double STAMP_INSERT_DELTA_Y = 2.5;
        public const bool STAMP_FILLARROW = true;
        public const double STAMP_FILLARROW_LINEDISTANCE = 0.05;
        public const bool STAMP_CREATEARROW = true;

        /// <summary>
        /// This is a static field rather than a const because C# const cannot hold a Color struct,
        /// so like LICKEY it can be reassigned at runtime.
        /// </summary>
        public static Color STAMP_COLOR = Color.FromArgb(0, 100, 200);

        /// <summary>
        /// The layer name and the storage identifier below are separate strings, so changing one
        /// does not move data stored under the other.
        /// </summary>
        public const string STAMP_LAYER = "TALRATRA.Testplan.SolidWorks";
        public const string SOLIDWORKS_STORAGE_ID = "TALRATRA_TESTPLAN_SOLIDWORKS_DATA";

        /// <summary>
        /// These are keys for stored settings values. A key string does not always match its
        /// constant name: SETTING_TABLEADDCOMMONTOLERANCES maps to "TableAddCustomTolerances", so
        /// search by the string when tracing a stored setting.
        /// </summary>
        public const string SETTING_TRIALCODE = "TrialCode";
        public const string SETTING_LICENSEFILE = "LicenseFile";
        public const string SETTING_LICENSESETTINGSFILE = "LicenseSettingsFile";
        public const string SETTING_COMMONSETTINGSPATH = "CommonSettingsPath";
        public const string SETTING_OPTIONSPASSWORD = "OptionsPassword";
        public const string SETTING_MULTISELECTAUTONUMBER = "MultiSelectAutonumber";
        public const string SETTING_SYMBOLSFORACTIVESHEETONLY = "SymbolsForActiveSheetOnly";
        public const string SETTING_REFRESHSTAMPDATA = "RefreshStampData";
        public const string SETTING_TABLEADDCOMMONTOLERANCES = "TableAddCustomTolerances";
        public const string SETTING_TABLETOLERANCECLASS = "TableToleranceClass";
        public const string SETTING_TABLETABLEDEFINITION = "TableTableDefinition";

        /// <summary>
        /// Keys for the metadata entries that hold a source file name, a source path and a common
        /// tolerance.
        /// </summary>
        public const string METADATA_SOURCEFILENAME = "SOURCEFILE";
        public const string METADATA_SOURCEPATH = "SOURCEPATH";
        public const string METADATA_COMMONTOLERANCE = "COMMONTOLERANCE";

        /// <summary>
        /// Command IDs run in sequence from 66100 to 66119, with 66104 skipped. A new command needs
        /// an ID that doesn't clash with these.
        /// </summary>
        public const int COMMANDID_CREATEAUTOMATIC = 66100;
        public const int COMMANDID_CREATEFREE = 66101;
        public const int COMMANDID_CREATEMANUAL = 66102;
        public const int COMMANDID_CREATETABLE = 66103;

        public const int COMMANDID_DELETEALL = 66105;
        public const int COMMANDID_EDIT = 66106;
        public const int COMMANDID_EXPORT = 66107;
        public const int COMMANDID_FEEDBACK = 66108;
        public const int COMMANDID_HELP = 66109;
        public const int COMMANDID_INFO = 66110;
        public const int COMMANDID_OPTIONS = 66111;
        public const int COMMANDID_PROJECTPARAMETER = 66112;
        public const int COMMANDID_REFRESH = 66113;
        public const int COMMANDID_REFRESHRENUMBER = 66114;
        public const int COMMANDID_EDITTESTPLANTYPES = 66115;
        public const int COMMANDID_SHOWLAYER = 66116;
        public const int COMMANDID_SELECTTESTPLAN = 66117;
        public const int COMMANDID_SHOWTESTSTEPS = 66118;
        public const int COMMANDID_COPYTOLAYER = 66119;
    }
}
