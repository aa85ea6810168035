using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Units.Properties;

namespace Talratra.Units
{
    /// <summary>
    /// Unit handler singleton class.
    /// </summary>
    public class UnitHandler
    {
        /// <summary>
        /// The instance.
        /// </summary>
        private static UnitHandler _instance;

        /// <summary>
        /// The units.
        /// </summary>
        private List<Unit> _units = new List<Unit>();

        /// <summary>
        /// The default units per unit class.
        /// </summary>
        private Dictionary<EnumUnitClass, Unit> _defaultUnits = new Dictionary<EnumUnitClass, Unit>();

        /// <summary>
        /// Prevents a default instance of the <see cref="Talratra.Units.UnitHandler"/> class from being created.
        /// </summary>
        private UnitHandler()
        {
            // Built-in units, kept in this order. Lookups return the first match, so these win
            // over later units that share a sign.
            this._units.Add(new Unit(Resources.Unit_Angstrom, "A", "a", 1e-10, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_NanoMeter, "nm", "nm", 1e-9, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_Micron, "µm", "um", 1e-6, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_Millimeter, "mm", "mm", 1e-3, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_cm, "cm", "cm", 1e-2, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_Meter, "m", "m", 1, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_UIn, "µin", "uin", 2.5399999999999996e-08, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_MIL, "min", "min", 2.5399999999999997e-05, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_Inch, "in", "in", 0.0254, 0, EnumUnitClass.Length));
            this._units.Add(new Unit(Resources.Unit_Feet, "ft", "ft", 0.3048, 0, EnumUnitClass.Length));

            // In the Degree class the base is the degree itself (factor 1), so rad carries 180/π ≈
            // 57.2958, and 1 rad converts to about 57.2958°.
            this._units.Add(new Unit(Resources.Unit_Degree, "°", "deg", 1, 0, EnumUnitClass.Degree));
            this._units.Add(new Unit(Resources.Unit_Degree, "°/Min", "deg_min", 1d/60, 0, EnumUnitClass.Degree));
            this._units.Add(new Unit(Resources.Unit_Degree, "°/Min/s", "deg_min_sec", 0.0002777777777777778, 0, EnumUnitClass.Degree));
            this._units.Add(new Unit(Resources.Unit_Rad, "rad", "rad", 180/Math.PI, 0, EnumUnitClass.Degree));
        }

        /// <summary>
        /// Returns the current unit instance
        /// </summary>
        /// <value>Instance.</value>
        public static UnitHandler Instance
        {
            get
            {
                // The first access builds the built-in list. Later accesses share that one
                // instance, including every unit added or removed since.
                if (_instance == null)
                {
                    _instance = new UnitHandler();
                }

                return _instance;
            }
        }

        /// <summary>
        /// Adds a new custom unit if not identifier conflict occured.
        /// </summary>
        /// <param name="unit">Unit.</param>
        public void AddUnit(Unit unit)
        {
            // Identifiers are compared case-insensitively. A unit whose identifier already exists
            // is dropped silently, with no exception.
            if (this._units.Where(u => u.Identifier.Equals(unit.Identifier, StringComparison.OrdinalIgnoreCase)).Count() == 0)
            {
                this._units.Add(unit);
            }
        }

        /// <summary>
        /// Removes a custom unit.
        /// </summary>
        /// <param name="identifier">Identifier.</param>
        public void RemoveUnit(string identifier)
        {
            // Removes built-in units as well, and does nothing when none match. Defaults already
            // registered or cached still return the removed unit.
            this._units.RemoveAll(u => u.Identifier.Equals(identifier, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Returns the unit by identifier.
        /// </summary>
        /// <returns>Unit.</returns>
        /// <param name="identifier">Identifier.</param>
        public Unit GetUnitByIdentifier(string identifier)
        {
            // Returns null when nothing matches.
            return this._units.Where(u => u.Identifier.Equals(identifier, StringComparison.OrdinalIgnoreCase)).FirstOrDefault();
        }

        /// <summary>
        /// Returns the unit by sign.
        /// </summary>
        /// <returns>Unit.</returns>
        /// <param name="sign">Sign.</param>
        public Unit GetUnitBySign(string sign)
        {
            // Signs are not kept unique, so the earliest unit in the list wins. Returns null when
            // nothing matches.
            return this._units.Where(u => u.Sign.Equals(sign, StringComparison.OrdinalIgnoreCase)).FirstOrDefault();
        }

        /// <summary>
        /// Returns a list of units by a specified unit class.
        /// </summary>
        /// <returns>List of units.</returns>
        /// <param name="unitClass">Unit class.</param>
        public List<Unit> GetUnitsByClass(EnumUnitClass unitClass)
        {
            // Returns a new list, so changing it does not change the handler's units.
            return this._units.Where(u => u.UnitClass == unitClass).ToList();
        }

        /// <summary>
        /// Registers default units by a given unit class.
        /// </summary>
        /// <param name="unit">Unit.</param>
        /// <param name="unitClass">Unit class.</param>
        public void RegisterDefaultUnit(Unit unit, EnumUnitClass unitClass)
        {
            // Replaces any earlier default for the class. The unit's own class and whether it is
            // in the list are not checked.
            if (this._defaultUnits.ContainsKey(unitClass))
            {
                this._defaultUnits[unitClass] = unit;
            }
            else
            {
                this._defaultUnits.Add(unitClass, unit);
            }
        }

        /// <summary>
        /// Returns the default unit by unit class.
        /// </summary>
        /// <returns>Unit.</returns>
        /// <param name="unitClass">Unit class.</param>
        public Unit GetDefaultUnitByClass(EnumUnitClass unitClass)
        {
            Unit unit = null;

            // The fallback is chosen on the first call and cached, so adding or removing "mm" or
            // "deg" afterwards does not change it.
            if (!this._defaultUnits.TryGetValue(unitClass, out unit))
            {
                switch (unitClass)
                {
                    case EnumUnitClass.Length:
                        unit = this.GetUnitByIdentifier("mm");
                        break;
                    case EnumUnitClass.Degree:
                        unit = this.GetUnitByIdentifier("deg");
                        break;
                }

                // If the fallback unit was removed before this call, null is cached and returned
                // until RegisterDefaultUnit replaces it.
                this._defaultUnits.Add(unitClass, unit);
            }

            return unit;
        }
    }
}
