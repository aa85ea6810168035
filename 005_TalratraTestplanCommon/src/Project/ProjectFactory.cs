/*
 * Serializes a project to XML in a memory stream and rebuilds it, using reflection to write and
 * read the public properties of each test step. SaveProject writes one TestStep element per step
 * with its reflected values, stamp style id, relations and property values, followed by one
 * Parameter element per project parameter. LoadProject creates each step from its stored type name
 * and reads the same values back. It matches stamp styles, property definitions and parameters
 * against the three settings handlers given to the constructor, and it resolves relations in a
 * second pass once all steps exist. InitTestStepProperties and the load path share AddProperties,
 * which adds one property value for each definition that applies to a step.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using Talratra.Standards;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Units;

namespace Talratra.Testplan.Common.Project
{
    /// <summary>
    /// Writes a project (test steps with their values, custom properties, stamp styles and
    /// relations, and the project parameters) to a stream as XML and reads it back. Project
    /// parameters, property definitions and stamp styles are matched against the definitions
    /// current at load time.
    /// </summary>
    public class ProjectFactory
    {
        /// <summary>
        /// Source of the parameter definitions from which LoadProject rebuilds the project
        /// parameters.
        /// </summary>
        private readonly Settings.SettingsHandler _projectParameterSettings;
        /// <summary>
        /// Source of the common and value property definitions that loaded property values are
        /// matched against by id.
        /// </summary>
        private readonly CustomProperties.Settings.SettingsHandler _propertySettings;
        /// <summary>
        /// Its Symbols are the stamp styles in which a loaded StampStyle id is looked up, ignoring
        /// case.
        /// </summary>
        private readonly TestplanTypes.Settings.SettingsHandler _testplanTypeSettings;

        public ProjectFactory(Settings.SettingsHandler projectParameterSettings, CustomProperties.Settings.SettingsHandler propertySettings, TestplanTypes.Settings.SettingsHandler testplanTypeSettings)
        {
            _projectParameterSettings = projectParameterSettings;
            _propertySettings = propertySettings;
            _testplanTypeSettings = testplanTypeSettings;
        }

        /// <summary>
        /// Common definitions come first, then value definitions. The list is rebuilt on each
        /// access, so loading sees the settings current at that moment, and an id found in both
        /// lists matches the common one.
        /// </summary>
        private IEnumerable<PropertyDefinition> PropertyDefinitions => _propertySettings.CommonPropertyDefinitions.Concat(_propertySettings.ValuePropertyDefinitions);

        #region Save

        /// <summary>
        /// Saves with an empty drawing file name.
        /// </summary>
        public void SaveProject(Project currentProject, MemoryStream stream)
        {
            SaveProject(currentProject, stream, "");
        }

        /// <summary>
        /// Writing starts at position 0 and leaves the stream after the XML.
        /// </summary>
        public void SaveProject(Project currentProject, MemoryStream stream, string drawingFileName)
        {
            // A null drawing file name is written as an empty attribute because XAttribute does
            // not accept null content.
            var root = new XElement("Project", new XAttribute("DrawingFileName", drawingFileName ?? ""));
            foreach (TestStepBase testStep in currentProject.TestSteps)
            {
                // Only the short type name is stored, and LoadProject looks it up in the assembly
                // and namespace of TestStepBase. Step types declared elsewhere are therefore
                // dropped on load.
                var element = new XElement("TestStep", new XAttribute("Type", testStep.GetType().Name));
                WriteValues(element, testStep);
                if (testStep.StampStyle != null) element.Add(new XElement("StampStyle", testStep.StampStyle.Id));
                // A relation is stored by the target step's Number and Page rather than as a
                // reference. If two steps share both, loading binds the relation to the first of
                // them.
                testStep.Relations.ForEach(r => element.Add(new XElement("Relation", new XAttribute("Number", r.TestStep.Number), new XAttribute("Page", r.TestStep.Page), new XAttribute("Order", r.Order))));
                foreach (TestStepProperty p in testStep.PropertyValues)
                {
                    // Only the value kinds that are set get an attribute, and absent ones read
                    // back as null. ValueList is stored as the list entry's Id and resolved
                    // against the definition's ListValues on load.
                    var property = new XElement("Property", new XAttribute("DefinitionId", p.Definition.Id), new XAttribute("GroupId", p.GroupId));
                    if (p.ValueText != null) property.Add(new XAttribute("ValueText", p.ValueText));
                    if (p.ValueInteger.HasValue) property.Add(new XAttribute("ValueInteger", p.ValueInteger.Value));
                    if (p.ValueDouble.HasValue) property.Add(new XAttribute("ValueDouble", p.ValueDouble.Value));
                    if (p.ValueBoolean.HasValue) property.Add(new XAttribute("ValueBoolean", p.ValueBoolean.Value));
                    if (p.ValueList != null) property.Add(new XAttribute("ValueList", p.ValueList.Id));
                    element.Add(property);
                }
                root.Add(element);
            }

            // Parameters are keyed by Definition.Key; on load a value is matched by that key, ignoring case.
            currentProject.Parameters.ForEach(p => root.Add(new XElement("Parameter", new XAttribute("Key", p.Definition.Key), p.SerializeValue())));

            // Rewinds so the XML is written from the start of the stream, which is also where
            // LoadProject begins reading.
            stream.Seek(0, SeekOrigin.Begin);
            root.Save(stream);
        }

        /// <summary>
        /// A type counts as simple, and is written as a single text through ToText, when it or its
        /// nullable underlying type is primitive, an enum, string, Guid, or one of the three
        /// library types converted by id or serialized string. For example, int? unwraps to int and
        /// is simple. DateTime and decimal are not primitive, so they are not simple.
        /// </summary>
        private static bool IsSimple(Type type)
        {
            type = Nullable.GetUnderlyingType(type) ?? type;
            return type.IsPrimitive || type.IsEnum || type == typeof(string) || type == typeof(Guid) || type == typeof(Talratra.Standards.Thread) || type == typeof(FastenerData) || type == typeof(Unit);
        }

        /// <summary>
        /// Stores public instance properties that are not indexers. A simple property is kept only
        /// if it has a setter of any visibility, which ReadValues needs. NominalValue, Deviation
        /// and PointD properties are kept without a setter check, and their own properties are
        /// written recursively. Properties of any other type are skipped both on save and on load.
        /// </summary>
        private static IEnumerable<PropertyInfo> StoredProperties(Type type)
        {
            return type.GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.GetIndexParameters().Length == 0 &&
                (IsSimple(p.PropertyType) ? p.GetSetMethod(true) != null : p.PropertyType == typeof(NominalValue) || p.PropertyType == typeof(Deviation) || p.PropertyType == typeof(PointD)));
        }

        /// <summary>
        /// Adds one child element per stored property, named after the property. Nested objects
        /// recurse, so the XML mirrors the object graph.
        /// </summary>
        private static void WriteValues(XElement element, object item)
        {
            foreach (PropertyInfo property in StoredProperties(item.GetType()))
            {
                object value = property.GetValue(item);
                // A null string or nested object gets no element, so on load the property keeps
                // whatever the newly created instance holds.
                if (value == null)
                {
                    // A cleared value is kept as such instead of falling back to the default on load.
                    if (Nullable.GetUnderlyingType(property.PropertyType) != null) element.Add(new XElement(property.Name, new XAttribute("Null", true)));
                    continue;
                }
                if (IsSimple(property.PropertyType))
                {
                    element.Add(new XElement(property.Name, ToText(value)));
                }
                else
                {
                    var child = new XElement(property.Name);
                    WriteValues(child, value);
                    element.Add(child);
                }
            }
        }

        /// <summary>
        /// Library types are reduced to their id or serialized string. Numbers are written in the
        /// invariant culture, so a file reads the same on any locale. Enums and bools fall through
        /// to ToString, giving "Red" or "True", which FromText parses back.
        /// </summary>
        private static string ToText(object value)
        {
            switch (value)
            {
                case Talratra.Standards.Thread thread: return thread.Id;
                case FastenerData fastener: return fastener.SerializeToString();
                case Unit unit: return unit.Identifier;
                // The round-trip format writes a double so that it parses back to the identical
                // value.
                case double number: return number.ToString("R", CultureInfo.InvariantCulture);
                // Enums also implement IFormattable, so they are excluded here and reach the
                // default branch, which writes the member name.
                case IFormattable formattable when !(value is Enum): return formattable.ToString(null, CultureInfo.InvariantCulture);
                default: return value.ToString();
            }
        }

        #endregion

        #region Load

        /// <summary>
        /// Loads into a new, empty Project.
        /// </summary>
        public Project LoadProject(MemoryStream stream)
        {
            var project = new Project();
            LoadProject(stream, project);
            return project;
        }

        /// <summary>
        /// Unknown test step types, property definitions and parameters are dropped. Definitions
        /// without a stored value get one, with the list definitions' undefined entry.
        /// </summary>
        public void LoadProject(MemoryStream stream, Project project)
        {
            // Reads from the start of the stream whatever its current position, matching
            // SaveProject.
            stream.Seek(0, SeekOrigin.Begin);
            XElement root = XElement.Load(stream);
            // The string conversion gives null when the attribute is absent.
            project.DrawingFile = (string)root.Attribute("DrawingFileName");

            // Each created step is paired with its source element so that relations can be read in
            // a second pass.
            var relations = new List<Tuple<TestStepBase, XElement>>();
            foreach (XElement element in root.Elements("TestStep"))
            {
                // Assembly.GetType returns null for an unknown name, and the next check also
                // rejects types outside the TestStepBase hierarchy. Either way the element is
                // skipped.
                Type type = typeof(TestStepBase).Assembly.GetType(typeof(TestStepBase).Namespace + "." + (string)element.Attribute("Type"));
                if (type == null || !typeof(TestStepBase).IsAssignableFrom(type)) continue;
                var testStep = (TestStepBase)Activator.CreateInstance(type);
                ReadValues(element, testStep);

                string styleId = (string)element.Element("StampStyle");
                // An unknown style id leaves StampStyle null. A missing StampStyle element leaves
                // the value the new step was constructed with.
                if (styleId != null) testStep.StampStyle = _testplanTypeSettings.Symbols.FirstOrDefault(s => string.Equals(s.Id, styleId, StringComparison.OrdinalIgnoreCase));

                // Collects the definitions that received a stored value, so that only the
                // remaining definitions are added afterwards.
                var used = new List<PropertyDefinition>();
                foreach (XElement p in element.Elements("Property"))
                {
                    // The id is compared against the definitions as they are now. A stored value
                    // whose definition no longer exists is dropped.
                    PropertyDefinition definition = PropertyDefinitions.FirstOrDefault(d => d.Id == (Guid)p.Attribute("DefinitionId"));
                    if (definition == null) continue;
                    used.Add(definition);
                    // A stored list id is looked up in the definition's current list values, and
                    // an id no longer listed gives null. Without a stored id the value falls back
                    // to the undefined entry.
                    int? listId = (int?)p.Attribute("ValueList");
                    // A missing GroupId becomes Guid.Empty, the group AddProperties uses for
                    // definitions that are not value definitions.
                    testStep.PropertyValues.Add(new TestStepProperty(definition)
                    {
                        GroupId = (Guid?)p.Attribute("GroupId") ?? Guid.Empty,
                        ValueText = (string)p.Attribute("ValueText"),
                        ValueInteger = (int?)p.Attribute("ValueInteger"),
                        ValueDouble = (double?)p.Attribute("ValueDouble"),
                        ValueBoolean = (bool?)p.Attribute("ValueBoolean"),
                        ValueList = listId.HasValue ? definition.ListValues.FirstOrDefault(v => v.Id == listId) : definition.ListValues.FirstOrDefault(v => v.IsUndefinedValue)
                    });
                }
                // Adds a property value for every applicable definition the step had no stored
                // value for. No default values are passed, so list properties get their undefined
                // entry; for example, a step that stored 3 of 5 applicable definitions gains the
                // other 2 here.
                AddProperties(testStep, PropertyDefinitions.Except(used), null);

                relations.Add(Tuple.Create(testStep, element));
                project.TestSteps.Add(testStep);
            }

            // Relations point at steps by number and page, so they are resolved once all steps are read.
            foreach (var entry in relations)
            {
                foreach (XElement r in entry.Item2.Elements("Relation"))
                {
                    // Takes the first step with a matching number and page. A relation whose
                    // target no longer exists is dropped.
                    TestStepBase related = project.TestSteps.FirstOrDefault(t => t.Number == (int)r.Attribute("Number") && t.Page == (int)r.Attribute("Page"));
                    if (related != null) entry.Item1.Relations.Add(new Relation { TestStep = related, Order = (int)r.Attribute("Order") });
                }
            }

            // Parameters are rebuilt from the current definitions. Each starts from its
            // definition's default and then takes the stored text of the first Parameter element
            // whose key matches. Stored keys with no current definition are ignored.
            project.Parameters.Clear();
            foreach (ParameterDefinition definition in _projectParameterSettings.ParameterDefinitions)
            {
                var parameter = new ProjectParameter(definition);
                XElement stored = root.Elements("Parameter").FirstOrDefault(p => string.Equals((string)p.Attribute("Key"), definition.Key, StringComparison.OrdinalIgnoreCase));
                if (stored != null) parameter.Value = ProjectParameter.DeserializeFromString(stored.Value, definition);
                project.Parameters.Add(parameter);
            }
        }

        /// <summary>
        /// Mirrors WriteValues for each stored property that has a child element. Simple values are
        /// parsed by FromText and set through a setter of any visibility, and a Null attribute sets
        /// null. Nested objects are filled in place, and a nested object is created first if the
        /// property is null.
        /// </summary>
        private static void ReadValues(XElement element, object item)
        {
            foreach (PropertyInfo property in StoredProperties(item.GetType()))
            {
                XElement child = element.Element(property.Name);
                if (child == null) continue;
                if (IsSimple(property.PropertyType))
                {
                    property.GetSetMethod(true).Invoke(item, new[] { child.Attribute("Null") != null ? null : FromText(child.Value, property.PropertyType) });
                }
                else
                {
                    object value = property.GetValue(item);
                    if (value == null)
                    {
                        // PointD is created through its two-argument constructor, while other
                        // nested types need a parameterless one for Activator.
                        value = property.PropertyType == typeof(PointD) ? new PointD(0, 0) : Activator.CreateInstance(property.PropertyType);
                        property.GetSetMethod(true).Invoke(item, new[] { value });
                    }
                    ReadValues(child, value);
                }
            }
        }

        /// <summary>
        /// Inverts ToText. A thread is found by id among the calculator's threads, giving null if
        /// none matches, and fasteners and units are deserialized or looked up. Other simple types
        /// go through Convert.ChangeType in the invariant culture, for example "1.5" to 1.5 or
        /// "True" to true.
        /// </summary>
        private static object FromText(string text, Type type)
        {
            Type target = Nullable.GetUnderlyingType(type) ?? type;
            if (target == typeof(Talratra.Standards.Thread)) return Calculator.GetThreads().FirstOrDefault(t => t.Id == text);
            if (target == typeof(FastenerData)) return FastenerData.DeserializeFromString(text);
            if (target == typeof(Unit)) return UnitHandler.Instance.GetUnitByIdentifier(text);
            if (target.IsEnum) return Enum.Parse(target, text);
            if (target == typeof(Guid)) return new Guid(text);
            return Convert.ChangeType(text, target, CultureInfo.InvariantCulture);
        }

        #endregion

        /// <summary>
        /// Gives a new test step one property per definition that applies to its type (definitions
        /// of type Undefined apply to all), value properties once per value group of the step,
        /// filled from the stamp style's default values.
        /// </summary>
        public void InitTestStepProperties(TestStepBase testStep, List<PropertyDefaultValue> defaultValues)
        {
            // Clearing first means a repeated call replaces the step's properties instead of
            // duplicating them.
            testStep.PropertyValues.Clear();
            AddProperties(testStep, PropertyDefinitions, defaultValues);
        }

        /// <summary>
        /// Uses only definitions for the step's type or for Undefined. A value definition gets one
        /// property per value group of the step type; other definitions, or any definition when the
        /// type has no groups, get one with Guid.Empty. For example, a value definition on a type
        /// with 2 groups adds 2 properties.
        /// </summary>
        private static void AddProperties(TestStepBase testStep, IEnumerable<PropertyDefinition> definitions, List<PropertyDefaultValue> defaultValues)
        {
            List<PropertyValueGroupInfo> groups = PropertyValueGroupInfo.GetByType(testStep.TestStepType);
            foreach (PropertyDefinition definition in definitions.Where(d => d.TestStepType == EnumTestStepType.Undefined || d.TestStepType == testStep.TestStepType).ToList())
            {
                IEnumerable<Guid> groupIds = definition.IsValue && groups.Any() ? groups.Select(g => g.Id) : new[] { Guid.Empty };
                foreach (Guid groupId in groupIds)
                {
                    var property = new TestStepProperty(definition) { GroupId = groupId };
                    // The undefined list entry is set before the default is applied, so a matching
                    // default can replace it.
                    if (definition.PropertyType == EnumPropertyType.List) property.ValueList = definition.ListValues.FirstOrDefault(v => v.IsUndefinedValue);
                    // defaultValues is null on load, and the null-conditional then skips defaults.
                    PropertyDefaultValue defaultValue = defaultValues?.FirstOrDefault(v => v.PropertyDefinition.Id == definition.Id);
                    if (defaultValue != null) property.Update(defaultValue);
                    testStep.PropertyValues.Add(property);
                }
            }
        }
    }
}
