using Talratra.Testplan.Common.TestplanTypes.Settings;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.TestplanTypes
{
    /// <summary>
    /// Handles Testplan Type Operations
    /// </summary>
    public class TestplanTypeHandler
    {
        /// <summary>
        /// There is one shared handler; the static SettingsHandler and StampName are likewise
        /// global.
        /// </summary>
        private static TestplanTypeHandler _instance = null;
        private TestplanType _activeType = null;

        private TestplanTypeHandler() { }

        /// <summary>
        /// Gets/Sets Configuration Settings
        /// </summary>
        public static SettingsHandler SettingsHandler { get; set; }
        /// <summary>
        /// Gets/Sets Name of the Stamp
        /// </summary>
        public static string StampName { get; set; }
        /// <summary>
        /// Gets/Sets Type of Plan
        /// </summary>
        public TestplanType ActiveType
        {
            get => this._activeType;
            set
            {
                // Assigning the same instance again leaves the field untouched.
                if (this._activeType != value)
                    this._activeType = value;
            }
        }
        /// <summary>
        /// Gets key of ActiveType as a string prefixed with StampName
        /// </summary>
        public string StampNamePrefix => StampName + this.ActiveType.FullKey;
        /// <summary>
        /// Gets TestplanType by key
        /// </summary>
        /// <param name="key">Type Key</param>
        /// <returns>Testplan type</returns>
        public TestplanType GetTypeByKey(string key)
        {
            // Keys are matched without regard to case, and null is returned when no type matches.
            // SettingsHandler must be assigned before this is called.
            return SettingsHandler.TestplanTypes.FirstOrDefault(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase));
        }
        /// <summary>
        /// Gets list of Plan Types
        /// </summary>
        /// <returns>List of Plan Types</returns>
        public List<TestplanType> GetAll()
        {
            // This returns the settings' own list, not a copy, so changes to it affect the
            // settings.
            return SettingsHandler.TestplanTypes;
        }
        /// <summary>
        /// Gets Instance
        /// </summary>
        public static TestplanTypeHandler Instance
        {
            get
            {
                // The instance is created on first access, and there is no locking around the
                // creation.
                if (_instance == null)
                    _instance = new TestplanTypeHandler();
                return _instance;
            }
        }
    }
}
