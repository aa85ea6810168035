/*
 * Describes one tolerance set: its Id and name, dimension class, unit, and whether deviations come
 * from table rows or precision rows. It also holds the property filters and deviation rows.
 * BuildIn is true for sets loaded from the installation defaults file; SettingsHandler.Save writes
 * only sets where BuildIn is false.
 */
using System.Collections.Generic;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.TestStep;
using Talratra.Units;
using Talratra.Testplan.Common.Extensions;


namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class SetDefinition
    {
        #region constructors

        public SetDefinition(int id, string name, DimensionClassInfo dimensionClass, Unit unit, SetDefinitionTypeInfo definitionType, bool buildIn)
        {
            Id = id;
            Name = name;
            DimensionClass = dimensionClass;
            Unit = unit;
            DefinitionType = definitionType;
            BuildIn = buildIn;
        }
        #endregion

        #region size properties

        public int Id { get; set; }

        public string Name { get; set; }

        public DimensionClassInfo DimensionClass { get; set; }

        /// <summary>
        /// DimensionType only counts when DimensionTypeActive is true. The loader copies
        /// DimensionType only when the flag is set, so otherwise it stays Other.
        /// </summary>
        public bool DimensionTypeActive { get; set; }
        public EnumDimensionType DimensionType { get; set; } = EnumDimensionType.Other;

        public SetDefinitionTypeInfo DefinitionType { get; set; }
         public Unit Unit { get; set; }

        /// <summary>
        /// All three lists are created here and cannot be replaced, so they are never null and are
        /// filled through Add. Only the row list that matches DefinitionType is read or saved.
        /// </summary>
        public List<PropertyFilterDefinition> FilterDefinitions { get; private set; } = new List<PropertyFilterDefinition>();
        public List<TableRowDefinition> TableRows { get; private set; } = new List<TableRowDefinition>();
        public List<PrecisionRowDefinition> PrecisionRows { get; private set; } = new List<PrecisionRowDefinition>();
        public bool BuildIn { get; set; }
        #endregion
    }
}
