/*
 * Builds a process-wide catalogue of export types, created on first use, from the
 * ExportTypeAttribute instances on a fixed list of test step classes, with one entry per
 * attribute. Each entry collects its own export values on first read through
 * ExportValueBase.InitValues. InitValuesList then sorts the values of all entries by Id: an Id
 * that turns up more than once goes to the common list, and an Id that turns up once stays in the
 * type-specific list. The static lists are built on the first read of TypeList, CommonValueList or
 * TypeValueList, and they stay until ResetTypeList clears them.
 */
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.TestStep;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Defines export type, containing information about measuring points and their properties
    /// </summary>
    public class ExportTypeInfo
    {
        /// <summary>
        /// Cached catalogue of types; null means it has not been built yet or was reset.
        /// </summary>
        private static List<ExportTypeInfo> _typeList = null;
        /// <summary>
        /// Filled together with _commonValueList by InitValuesList, and its null state alone tells
        /// whether both lists still need building.
        /// </summary>
        private static List<ExportValueBase> _typeValueList = null;
        private static List<ExportValueBase> _commonValueList = null;
        /// <summary>
        /// Per-instance cache for Values, which ResetTypeList does not clear.
        /// </summary>
        private List<ExportValueBase> _valueList = null;

        /// <summary>
        /// Id of the property group
        /// </summary>
        public Guid PropertyGroupId { get; private set; } = Guid.Empty;

        /// <summary>
        /// Only InitType creates instances. A null or empty propertyGroupId leaves PropertyGroupId
        /// at Guid.Empty, which makes InitValues skip the value property definitions for this type.
        /// </summary>
        private ExportTypeInfo(string id, string propertyGroupId, string displayName, EnumTestStepType testStepType, PropertyInfo exportProperty, PropertyInfo overwriteDimensionClassProperty, Type objectType)
        {
            Id = id;
            DisplayName = displayName;
            TestStepType = testStepType;
            ExportProperty = exportProperty;
            OverwriteDimensionClassProperty = overwriteDimensionClassProperty;
            ObjectType = objectType;

            // A non-empty string must be in a format that new Guid accepts, or construction throws
            // a FormatException.
            if (!string.IsNullOrEmpty(propertyGroupId))
                PropertyGroupId = new Guid(propertyGroupId);
        }

        /// <summary>
        /// Id of the type
        /// </summary>
        public string Id { get; private set; }

        /// <summary>
        /// Display name of the type
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Related test step type
        /// </summary>
        public EnumTestStepType TestStepType { get; private set; }

        /// <summary>
        /// Property for export (true or false)
        /// </summary>
        public PropertyInfo ExportProperty { get; private set; }

        /// <summary>
        /// Property for overwrite dimension class
        /// </summary>
        public PropertyInfo OverwriteDimensionClassProperty { get; private set; }

        /// <summary>
        /// Type of the object to handle
        /// </summary>
        public Type ObjectType { get; private set; }

        /// <summary>
        /// Holds all values supported for this type
        /// </summary>
        public List<ExportValueBase> Values
        {
            get
            {
                // Built on the first read, so the static settings handlers on ExportValueBase must
                // already be set at that point.
                if (_valueList == null)
                {
                    _valueList = new List<ExportValueBase>();
                    _valueList.AddRange(ExportValueBase.InitValues(this));
                }

                return _valueList;
            }
        }

        /// <summary>
        /// Display name of export type
        /// </summary>
        /// <returns>The display name</returns>
        public override string ToString()
        {
            return DisplayName;
        }

        /// <summary>
        /// All export types with its short and display names as well as its field separator
        /// </summary>
        public static List<ExportTypeInfo> TypeList
        {
            get
            {
                InitTypeList();
                return _typeList;
            }
        }

        /// <summary>
        /// Get all common values
        /// </summary>
        public static List<ExportValueBase> CommonValueList
        {
            get
            {
                InitValuesList();
                return _commonValueList;
            }
        }

        /// <summary>
        /// Get all type specific values
        /// </summary>
        public static List<ExportValueBase> TypeValueList
        {
            get
            {
                InitValuesList();
                return _typeValueList;
            }
        }

        /// <summary>
        /// Runs at most once until ResetTypeList sets _typeList back to null.
        /// </summary>
        private static void InitTypeList()
        {
            if (_typeList != null)
                return;

            _typeList = new List<ExportTypeInfo>();

            // This call order sets the order of TypeList and decides which type's instance is kept
            // first when InitValuesList sorts the values.
            InitType(typeof(TestStepChamfer), EnumTestStepType.Chamfer);
            InitType(typeof(TestStepDimension), EnumTestStepType.Dimension);
            InitType(typeof(TestStepGeometricTolerance), EnumTestStepType.GeometricTolerance);
            InitType(typeof(TestStepSurface), EnumTestStepType.Surface);
            InitType(typeof(TestStepHole), EnumTestStepType.Hole);
            InitType(typeof(TestStepValue), EnumTestStepType.Value);
            InitType(typeof(TestStepText), EnumTestStepType.Text);
            InitType(typeof(TestStepHoleSimple), EnumTestStepType.HoleSimple);
        }

        private static void InitType(Type objectType, EnumTestStepType testStepType)
        {
            // Each attribute on the class gives one entry, so a class with several attributes
            // gives several types that share the class and step type, and a class with none gives
            // nothing.
            foreach (ExportTypeAttribute exportTypeAttribute in objectType.GetCustomAttributes(typeof(ExportTypeAttribute)).Cast<ExportTypeAttribute>().ToList())
            {
                PropertyInfo exportProperty = null;
                PropertyInfo overwriteDimensionClassProperty = null;
                if (!string.IsNullOrEmpty(exportTypeAttribute.ExportProperty))
                {
                    // GetProperty returns null when no public property has that name, so the entry
                    // then keeps a null ExportProperty.
                    exportProperty = objectType.GetProperty(exportTypeAttribute.ExportProperty);
                }

                if (!string.IsNullOrEmpty(exportTypeAttribute.OverwriteDimensionClassProperty))
                {
                    overwriteDimensionClassProperty = objectType.GetProperty(exportTypeAttribute.OverwriteDimensionClassProperty);
                }

                _typeList.Add(new ExportTypeInfo(exportTypeAttribute.Id, exportTypeAttribute.PropertyGroupId, exportTypeAttribute.DisplayName, testStepType, exportProperty, overwriteDimensionClassProperty, objectType));
            }
        }

        private static void InitValuesList()
        {
            if (_typeValueList != null)
                return;

            // The type list must exist before the values of each type can be walked.
            InitTypeList();

            _typeValueList = new List<ExportValueBase>();
            _commonValueList = new List<ExportValueBase>();
            foreach (ExportTypeInfo typeInfo in _typeList)
            {
                foreach (ExportValueBase value in typeInfo.Values)
                {
                    // Example: value X appears in Chamfer and then Dimension. Chamfer adds X to
                    // the type list, Dimension finds it there and moves Chamfer's instance to the
                    // common list, and a third type with X is skipped because X is already common.
                    ExportValueBase commonValue = _typeValueList.FirstOrDefault(v => v.Id == value.Id);
                    if (commonValue != null)
                    {
                        _typeValueList.Remove(commonValue);
                        _commonValueList.Add(commonValue);
                    }
                    else
                    {
                        // Without this check a third occurrence would be added back to the
                        // type-specific list.
                        if (!_commonValueList.Any(v => v.Id == value.Id))
                            _typeValueList.Add(value);
                    }
                }
            }
        }

        /// <summary>
        /// Reset the defined type list
        /// </summary>
        public static void ResetTypeList()
        {
            // The next read rebuilds everything with new ExportTypeInfo instances, so their values
            // are collected again from the current settings handlers.
            _typeList = null;
            _typeValueList = null;
            _commonValueList = null;
        }
    }
}
