/*
 * Keeps the test plan data of the active SolidWorks document. Each test plan type gets one
 * serialized project, and all of them sit in an in-memory DataStorage. LoadData reads that storage
 * from the document's third-party storage stream as XML, and SaveData writes it back. Callers
 * fetch a project with GetProject, change it, and hand it to SaveProject, which only replaces the
 * entry in memory; nothing reaches the document until SaveData runs. Test steps are built from
 * drawing elements by reading values, precision, units and tolerances through the SolidWorks API,
 * and the numbering helpers shift existing step numbers to make room, per page when
 * ActiveSheetOnly is set.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;
using System.Text;
using System.Threading.Tasks;
using System.Xml.Serialization;
using Talratra.Testplan.Common.CustomProperties.Settings;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Project.Settings;
using Talratra.Testplan.Common.Symbols;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestplanTypes.Settings;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.SolidWorks.FileProperties.Settings;
using Talratra.Units;
using EnumSymbolType = Talratra.Testplan.Common.Symbols.EnumSymbolType;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class ProjectHandler
    {
        /// <summary>
        /// Supplies the settings handlers and the ActiveSheetOnly switch that the numbering methods
        /// read on every call, so a change to that switch takes effect at once.
        /// </summary>
        private AddInApplication _addinApplication;
        private ISldWorks _sldWorksApplication;
        /// <summary>
        /// The three settings handlers are read from the add-in once, in the constructor, and are
        /// also passed to the project factory, so both see the same settings objects.
        /// </summary>
        private Talratra.Testplan.Common.CustomProperties.Settings.SettingsHandler _propertySettings;
        private Talratra.Testplan.Common.Project.Settings.SettingsHandler _projectParameterSettings;
        private Common.TestplanTypes.Settings.SettingsHandler _testPlanTypeSettingsHandler;
        private Common.Project.ProjectFactory _projectFactory;

        /// <summary>
        /// Starts as an empty storage so GetProject and SaveProject work before any LoadData;
        /// LoadData and nothing else in this class replaces the instance.
        /// </summary>
        private DataStorage _dataStorage = new DataStorage();

        /// <summary>
        /// The add-in's SettingsHandler must already hold its property, project parameter and test
        /// plan type handlers, because they are read here and never read again.
        /// </summary>
        public ProjectHandler(AddInApplication addinApplication, ISldWorks sldWorksApplication)
        {
            _addinApplication = addinApplication;

            _sldWorksApplication = sldWorksApplication;

            _propertySettings = _addinApplication.SettingsHandler.PropertySettingsHandler;

            _projectParameterSettings = _addinApplication.SettingsHandler.ProjectParameterSettingsHandler;

            _testPlanTypeSettingsHandler = _addinApplication.SettingsHandler.TestplanTypeSettings;

            _projectFactory = new Common.Project.ProjectFactory(_projectParameterSettings, _propertySettings, _testPlanTypeSettingsHandler);
        }

        /// <summary>
        /// Free elements are never treated as marked. For other elements, every step of the active
        /// type's project is checked: its stored element id is decoded from base64 and compared
        /// with the element's persistence id, and a result of 1 from IsSamePersistentID counts as a
        /// match. A stored id that is not valid base64 makes Convert.FromBase64String throw a
        /// FormatException.
        /// </summary>
        public bool IsMarked(DrawingElement drawingElement, ModelDoc2 document)
        {
            if (drawingElement.ElementType == EnumElementType.Free)
            {
                return false;
            }

            var project = GetProject();

            var isAlreadyMarkierd = project.TestSteps.FirstOrDefault(t => document.Extension.IsSamePersistentID(Convert.FromBase64String(t.GetElementId()), drawingElement.PersistenceId) == 1);

            return isAlreadyMarkierd != null;
        }

        /// <summary>
        /// A number is valid only if no step in the active project uses it yet. With
        /// ActiveSheetOnly, only steps on the given page are compared: number 5 on page 2 is valid
        /// even if page 1 already has a step 5, but without the setting it is not.
        /// </summary>
        public bool IsValidNumber(int number, int page)
        {
            var project = GetProject();

            List<TestStepBase> list;

            if (_addinApplication.SettingsHandler.ActiveSheetOnly)
            {
                list = project.TestSteps.Where(t => t.Number == number && t.Page == page).ToList();
            }
            else
            {
                list = project.TestSteps.Where(t => t.Number == number).ToList();
            }

            return list.Count == 0;
        }

        /// <summary>
        /// The storage is reset before reading, so a document with no stored stream leaves an empty
        /// storage behind instead of the previous document's projects.
        /// </summary>
        public void LoadData()
        {
            _dataStorage = new DataStorage();

            object data;
            var swModel = _sldWorksApplication.ActiveDoc as ModelDoc2;

            // Passing false opens the stream for reading only; a null result means the document
            // holds no data under this name, and the method returns early with the empty storage.
            data = swModel.IGet3rdPartyStorage("TALRATRA_TESTPLAN_SOLIDWORKS_DATA", false);

            if (data == null)
            {
                return;
            }

            using (var reader = new ComStream(data as IStream, false, false))
            using (var textReader = new StreamReader(reader))
            {
                XmlSerializer xmlSerializer = new XmlSerializer(typeof(DataStorage));

                // The whole XML stream is deserialized into a new DataStorage. Since no other step
                // of this class sets _dataStorage to null, SaveData's null check guards against a
                // null result from this read.
                _dataStorage = xmlSerializer.Deserialize(textReader) as DataStorage;
            }

            // The storage is released only after both readers have been disposed by the using
            // blocks, so the stream is no longer in use at that point.
            swModel.IRelease3rdPartyStorage("TALRATRA_TESTPLAN_SOLIDWORKS_DATA");
        }

        /// <summary>
        /// Writes the whole in-memory storage, with every project entry for every test plan type,
        /// into the active document. Steps changed through SaveProject are lost if this is not
        /// called.
        /// </summary>
        public void SaveData()
        {
            if (_dataStorage == null)
            {
                return;
            }

            var swModel = _sldWorksApplication.ActiveDoc as ModelDoc2;

            object data;
            // Passing true opens the named stream for writing; the same name is used in LoadData,
            // and the two must stay identical for saved data to be found again.
            data = swModel.IGet3rdPartyStorage("TALRATRA_TESTPLAN_SOLIDWORKS_DATA", true);

            using (var writer = new ComStream(data as IStream, true, true))
            using (var textWriter = new StreamWriter(writer))
            {
                XmlSerializer xmlSerializer = new XmlSerializer(typeof(DataStorage));

                xmlSerializer.Serialize(textWriter, _dataStorage);

                // Pushes the text buffered in the StreamWriter into the COM stream while it is
                // still open, before the using blocks close it and the storage is released.
                textWriter.Flush();
            }

            swModel.IRelease3rdPartyStorage("TALRATRA_TESTPLAN_SOLIDWORKS_DATA");
        }

        /// <summary>
        /// Shorthand for the test plan type currently active in the TestplanTypeHandler singleton;
        /// every method without a type parameter goes through here or SaveProject, so they all act
        /// on the active type only.
        /// </summary>
        public Common.Project.Project GetProject()
        {
            return GetProject(TestplanTypeHandler.Instance.ActiveType);
        }

        /// <summary>
        /// Finds the entry whose key equals the type's key, ignoring case, and rebuilds the project
        /// from the stored bytes. Every call deserializes again, so changes to a returned project
        /// persist only once it is passed back to SaveProject.
        /// </summary>
        public Common.Project.Project GetProject(TestplanType testplanType)
        {
            Common.Project.Project project = null;

            var projectEntry = _dataStorage.Projects.FirstOrDefault(e => string.Equals(e.TestplanKey, testplanType.Key, StringComparison.OrdinalIgnoreCase));

            if (projectEntry != null && projectEntry.Data != null)
            {
                using (var memoryStream = new MemoryStream(projectEntry.Data))
                {
                    project = _projectFactory.LoadProject(memoryStream);
                }
            }

            // Reached when there is no entry, the entry holds no bytes, or the factory returns
            // null. The new project gets one ProjectParameter for each configured parameter
            // definition, but it is not put into storage until SaveProject is called.
            if (project == null)
            {
                project = new Common.Project.Project();

                foreach (var definition in _projectParameterSettings.ParameterDefinitions)
                {
                    project.Parameters.Add(new ProjectParameter(definition));
                }
            }

            return project;
        }

        public void SaveProject(Common.Project.Project project)
        {
            SaveProject(project, TestplanTypeHandler.Instance.ActiveType);
        }

        /// <summary>
        /// Serializes the project and inserts or replaces the entry for the type key, compared
        /// without regard to case. Only _dataStorage changes; SaveData must follow for the document
        /// to keep it.
        /// </summary>
        public void SaveProject(Common.Project.Project project, TestplanType testplanType)
        {
            using (var memmory = new MemoryStream())
            {
                _projectFactory.SaveProject(project, memmory);

                memmory.Seek(0, SeekOrigin.Begin);

                var projectEntry = _dataStorage.Projects.FirstOrDefault(e => string.Equals(e.TestplanKey, testplanType.Key, StringComparison.OrdinalIgnoreCase));

                // The first save for a type creates its entry, so each key appears at most once as
                // long as entries are only added here.
                if (projectEntry == null)
                {
                    projectEntry = new ProjectEntry()
                    {
                        TestplanKey = testplanType.Key
                    };

                    _dataStorage.Projects.Add(projectEntry);
                }

                // The entry's bytes are replaced as a whole, so the last SaveProject for a type
                // wins over any project fetched earlier and saved later with stale content.
                projectEntry.Data = memmory.ToArray();
            }
        }

        /// <summary>
        /// Inserts a step into the active project and shifts existing numbers upward to make room,
        /// stopping at the first gap. It returns true if at least one existing step was renumbered.
        /// The project is saved to storage afterwards, but SaveData is not called here.
        /// </summary>
        public bool AddTestStep(TestStepBase testStep)
        {
            bool result = false;

            var project = GetProject();

            List<TestStepBase> numberingStampList;

            if (_addinApplication.SettingsHandler.ActiveSheetOnly)
            {
                // The candidates are every step numbered at or above the new step's number, sorted
                // ascending; with ActiveSheetOnly, only those on the same page as the new step.
                numberingStampList = project.TestSteps.Where(t => t.Number >= testStep.Number && t.Page == testStep.Page).OrderBy(t => t.Number).ToList();
            }
            else
            {
                numberingStampList = project.TestSteps.Where(t => t.Number >= testStep.Number).OrderBy(t => t.Number).ToList();
            };

            int currentNumber = testStep.Number;

            // Example: new number 3 with existing numbers 3, 4 and 6. Step 3 becomes 4 and step 4
            // becomes 5; then 6 differs from 5 and the loop stops, and the method returns true. If
            // no existing step has number 3, the first candidate already differs, nothing moves
            // and the result is false. Two existing steps that both hold 3 are not both moved: the
            // second no longer matches the running number 4.
            foreach (var t in numberingStampList)
            {
                if (t.Number != currentNumber)
                {
                    break;
                }

                result = true;

                currentNumber++;

                t.Number = currentNumber;
            }

            // The new step is added after the shift, so it never takes part in its own
            // renumbering.
            project.TestSteps.Add(testStep);

            SaveProject(project);

            return result;
        }

        /// <summary>
        /// Compares the base64 form of the stamp id with each step's stored stamp id, ignoring
        /// case. Only the active type's project is searched, and the result is null when nothing
        /// matches.
        /// </summary>
        public TestStepBase GetTestStepByStampId(byte[] stampId)
        {
            var project = GetProject();

            return project.TestSteps.FirstOrDefault(t => string.Equals(t.GetStampId(), Convert.ToBase64String(stampId), StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Fills each parameter from the active document's file property whose settings key equals
        /// the parameter definition's SourceKey, compared case-sensitively. Parameters without a
        /// matching property keep their current value. The list passed in is changed in place and
        /// nothing is saved.
        /// </summary>
        public void UpdateProjectParameters(List<ProjectParameter> parameters)
        {
            List<FilePropertyInfo> packageLine = _addinApplication.SettingsHandler.FilePropertySettings.Properties;

            foreach (var parameter in parameters)
            {
                var information = packageLine.FirstOrDefault(p => string.Equals(p.Key, parameter.Definition.SourceKey));

                if (information == null)
                {
                    continue;
                }

                parameter.Value = ProjectParameter.DeserializeFromString(FilePropertyHandler.GetPropertyValue(information, _sldWorksApplication.ActiveDoc), parameter.Definition);
            }
        }

        /// <summary>
        /// Finds the stored step by number and page, not by identity, so the caller must not have
        /// changed either value on the step being saved. If no step matches, FindIndex returns -1
        /// and the list indexer throws an ArgumentOutOfRangeException.
        /// </summary>
        public void SaveTestStep(TestStepBase testStep)
        {
            var project = GetProject();

            int index = project.TestSteps.FindIndex(t => t.Number == testStep.Number && t.Page == testStep.Page);

            project.TestSteps[index] = testStep;

            SaveProject(project);
        }

        /// <summary>
        /// Removes every step of the active type whose stamp id equals the base64 form of the id,
        /// ignoring case, then saves that project to storage.
        /// </summary>
        public void DeleteTestStepByStampId(byte[] id)
        {
            string idString = Convert.ToBase64String(id);

            var project = GetProject();

            project.TestSteps.RemoveAll(t => string.Equals(t.GetStampId(), idString, StringComparison.OrdinalIgnoreCase));

            SaveProject(project);
        }

        /// <summary>
        /// Unlike the stamp-id methods, this one runs over every test plan type, because one
        /// drawing element can carry steps in several plans. It returns the stamp ids of all
        /// removed steps, across all types.
        /// </summary>
        public List<string> DeleteTestStepsByElementId(byte[] id)
        {
            string idString = Convert.ToBase64String(id);

            List<string> stampIdList = new List<string>();

            foreach (var testplanType in TestplanTypeHandler.Instance.GetAll())
            {
                var project = GetProject(testplanType);

                // The matches are collected into a separate list first, so that project.TestSteps
                // is not changed while a lazy query is still reading it.
                List<TestStepBase> testStepList = project.TestSteps.Where(t => string.Equals(t.GetElementId(), idString, StringComparison.OrdinalIgnoreCase)).ToList();

                if (testStepList.Count == 0)
                {
                    continue;
                }

                stampIdList.AddRange(testStepList.Select(t => t.GetStampId()));

                testStepList.ForEach(t => project.TestSteps.Remove(t));

                // Only projects that actually lost steps are written back; the others are left
                // untouched in storage.
                SaveProject(project, testplanType);
            }

            return stampIdList;
        }

        /// <summary>
        /// Removes every step with the same number and page as the given one from the given type's
        /// project; the object passed in only serves as a key.
        /// </summary>
        public void DeleteTestStep(TestStepBase testStep, TestplanType testplanType)
        {
            var project = GetProject(testplanType);

            project.TestSteps.RemoveAll(t => t.Number == testStep.Number && t.Page == testStep.Page);

            SaveProject(project, testplanType);
        }


        /// <summary>
        /// Moves the step holding the given number up by one and keeps pushing the steps that
        /// follow while numbers collide. The steps are changed in place in the caller's project,
        /// nothing is saved, and the changed steps are returned. With ActiveSheetOnly, only steps
        /// on the given page are considered.
        /// </summary>
        public List<TestStepBase> UpdateStampNumbers(int number, int page, Common.Project.Project project)
        {
            List<TestStepBase> updatedTestSteps = new List<TestStepBase>();

            List<TestStepBase> testSteps;

            if (_addinApplication.SettingsHandler.ActiveSheetOnly)
            {
                testSteps = project.TestSteps.Where(t => t.Page == page).ToList();
            }
            else
            {
                testSteps = project.TestSteps.ToList();
            }

            testSteps.Sort((t1, t2) => t1.Number.CompareTo(t2.Number));

            var testStep = testSteps.FirstOrDefault(t => t.Number == number);

            // No step holds the number, so nothing moves and an empty list is returned.
            if (testStep == null)
            {
                return updatedTestSteps;
            }

            int nextNumber = 1;

            // Example with sorted numbers 2, 3, 4, 7 and number 3: the 3 becomes 4, and two steps
            // now hold 4, so the loop goes on; the old 4 becomes 5, only one step holds 5, and the
            // loop stops. The result is 2, 4, 5, 7, and the two moved steps are returned.
            for (int i = testSteps.IndexOf(testStep); i < testSteps.Count; i++)
            {
                TestStepBase currentTestStep = testSteps[i];

                currentTestStep.Number = number + nextNumber;
                updatedTestSteps.Add(currentTestStep);

                // The count is taken over the filtered list after the assignment, so a count of 2
                // means the step just moved now collides with the next one in order.
                if (testSteps.Count(t => t.Number == number + nextNumber) < 2)
                {
                    break;
                }

                nextNumber++;
            }

            return updatedTestSteps;
        }

        /// <summary>
        /// Builds a step of the type the drawing element calls for. For a dimension, surface
        /// symbol, geometric tolerance or chamfer element, testStepType is ignored. For a free
        /// element, testStepType alone picks the class. Free chamfer, dimension, geometric
        /// tolerance and surface steps go through the same helpers, which return an empty instance
        /// for free elements. Any other combination returns null.
        /// </summary>
        public TestStepBase CreateTestStep(DrawingElement drawingElement, int number, int angle, int page, EnumTestStepType testStepType)
        {
            TestStepBase testStep = null;

            switch (drawingElement.ElementType)
            {
                case EnumElementType.Dimension:

                    testStep = CreateDimensionTestStep(drawingElement);

                    break;

                case EnumElementType.SurfaceSymbol:

                    testStep = CreateSurfaceSymbolTestStep(drawingElement);

                    break;

                case EnumElementType.GeometricTolerance:

                    testStep = CreateGeometricToleranceTestStep(drawingElement);

                    break;

                case EnumElementType.Chamfer:

                    testStep = CreateChamferTestStep(drawingElement);

                    break;

                case EnumElementType.Free:
                    
                    switch(testStepType)
                    {
                        case EnumTestStepType.Text:
                            
                            testStep = new TestStepText();

                            break;

                        case EnumTestStepType.Value:

                            testStep = new TestStepValue();

                            break;

                        case EnumTestStepType.Chamfer:

                            testStep = CreateChamferTestStep(drawingElement);

                            break;

                        case EnumTestStepType.Dimension:

                            testStep = CreateDimensionTestStep(drawingElement);
                            
                            break;

                        case EnumTestStepType.GeometricTolerance:

                            testStep = CreateGeometricToleranceTestStep(drawingElement);

                            break;

                        case EnumTestStepType.Hole:

                            testStep = new TestStepHole();

                            break;

                        case EnumTestStepType.Surface:

                            testStep = CreateSurfaceSymbolTestStep(drawingElement);

                            break;

                        case EnumTestStepType.HoleSimple:

                            testStep = new TestStepHoleSimple();

                            break;
                           
                    }

                    break;
            }

            // These common fields are set only when a step was built; a null result leaves nothing
            // to initialize.
            if (testStep != null)
            {
                testStep.SetElementId(drawingElement.PersistenceId);
                testStep.Number = number;
                testStep.StampAngle = angle;
                testStep.Page = page;
                testStep.StampPosition = drawingElement.StampPosition.ToPointD();

                // Default property values come from the symbol definition of the active test plan
                // type, so the same element gives different defaults under different types.
                _projectFactory.InitTestStepProperties(testStep, TestplanTypeHandler.Instance.ActiveType.SymbolDefinition.DefaultValues);
            }

            return testStep;
        }

        /// <summary>
        /// Serializes a project, together with a PDF file name, into a byte array for the caller;
        /// the handler's storage is neither read nor changed.
        /// </summary>
        public byte[] GetProjectData(Common.Project.Project currentProject, string pdfFileName)
        {
            byte[] projectData = null;

            using (var memorystream = new MemoryStream())
            {
                _projectFactory.SaveProject(currentProject, memorystream, pdfFileName);

                memorystream.Seek(0, SeekOrigin.Begin);

                projectData = memorystream.ToArray();
            }

            return projectData;
        }

        private TestStepBase CreateChamferTestStep(DrawingElement element)
        {
            TestStepChamfer testStep = new TestStepChamfer();

            // Free chamfers have no SolidWorks object to read, so the step keeps its constructor
            // defaults.
            if (element.ElementType == EnumElementType.Free)
            {
                return testStep;
            }

            var displayDimension = element.SolidWorksObject as DisplayDimension;

            var dimension1 = displayDimension.GetDimension2(0);
            var dimension2 = displayDimension.GetDimension2(1);

            // A chamfer dimension holds one linear and one angular part, and their order is not
            // fixed. After this swap dimension1 holds the angle and dimension2 the linear length.
            if (dimension1.GetType() == (int)swDimensionParamType_e.swDimensionParamTypeDoubleLinear)
            {
                dimension2 = displayDimension.GetDimension2(0);
                dimension1 = displayDimension.GetDimension2(1);
            }

            // Only the first entry of the returned value array is used, here for the angle.
            double[] dimensions = dimension1.GetValue3(1, null);

            testStep.Angle.Value = dimensions[0];

            dimensions = dimension2.GetValue3(1, null);

            // Uses the document's first angular unit when the dimension follows document units,
            // and otherwise the dimension's own unit setting.
            int angUnit = displayDimension.GetUseDocUnits() ? (int)(swAngleUnit_e)element.Document.GetAngularUnits()[0] : displayDimension.GetUnits();

            Unit angUnit2 = HelperFunctions.ConvertToUnit((swAngleUnit_e)angUnit);
            Unit radUnit = UnitHandler.Instance.GetUnitByIdentifier("rad");

            // The angle is converted to radians because Math.Cos expects radians.
            double angleRad = Unit.Convert(testStep.Angle.Value.Value, angUnit2, radUnit);

            // The stored distance is the linear value projected through the angle: 1.414 at 45
            // degrees gives about 1.0.
            testStep.Distance.Value = dimensions[0] * Math.Cos(angleRad);

            // A result of -2 is replaced by the document's linear dimension precision preference.
            int precision = displayDimension.GetPrimaryPrecision2();

            if (precision == -2)
            {
                precision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingLinearDimPrecision, (int)swUserPreferenceOption_e.swDetailingLinearDimension);
            }

            testStep.Distance.Precision = precision;

            // The same primary precision is read a second time because its -2 fallback for the
            // angle uses the angular preference instead.
            precision = displayDimension.GetPrimaryPrecision2();

            if (precision == -2)
            {
                precision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingAngularDimPrecision, (int)swUserPreferenceOption_e.swDetailingAngleDimension);
            }

            testStep.Angle.Precision = precision;

            Deviation distanceDeviation = new Deviation();
            Deviation angleDeviation = new Deviation();

            testStep.Distance.Deviation = distanceDeviation;
            testStep.Angle.Deviation = angleDeviation;

            // Tolerance precision has two special results: -2 falls back to the document's linear
            // tolerance preference, and -3 takes the distance's own precision.
            int tolPrecision = displayDimension.GetPrimaryTolPrecision2();

            if (tolPrecision == -2)
            {
                tolPrecision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingLinearTolPrecision, (int)swUserPreferenceOption_e.swDetailingLinearDimension);
            }

            if (tolPrecision == -3)
            {
                tolPrecision = testStep.Distance.Precision;
            }

            distanceDeviation.Precision = tolPrecision;

            // Same rules as for the distance, but -2 falls back to the angular tolerance
            // preference and -3 to the angle precision.
            tolPrecision = displayDimension.GetPrimaryTolPrecision2();

            if (tolPrecision == -2)
            {
                tolPrecision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingAngularTolPrecision, (int)swUserPreferenceOption_e.swDetailingAngleDimension);
            }

            if (tolPrecision == -3)
            {
                tolPrecision = testStep.Angle.Precision;
            }

            angleDeviation.Precision = tolPrecision;

            // Repeats the unit choice made for the angle conversion above; both must stay the same
            // so the stored unit matches the unit used in the conversion.
            int tolUnit = displayDimension.GetUseDocUnits() ? (int)(swAngleUnit_e)element.Document.GetAngularUnits()[0] : displayDimension.GetUnits();
            Unit unit = HelperFunctions.ConvertToUnit((swAngleUnit_e)tolUnit);

            testStep.Angle.Unit = unit;

            // When the dimension does not follow document units, both the angle and the distance
            // units come from the same GetUnits result.
            tolUnit = displayDimension.GetUseDocUnits() ? element.Document.LengthUnit : displayDimension.GetUnits();
            unit = HelperFunctions.ConvertToUnit((swLengthUnit_e)tolUnit);

            testStep.Distance.Unit = unit;

            double minTolerance;
            double maxTolerance;

            // The angle tolerances come from dimension1, which holds the angle after the swap. A
            // bound is stored only when SolidWorks reports it valid for the tolerance type;
            // otherwise the new Deviation keeps its default.
            var minStatus = (swDimensionToleranceWarning_e)dimension1.Tolerance.GetMinValue2(out minTolerance);
            var maxStatus = (swDimensionToleranceWarning_e)dimension1.Tolerance.GetMaxValue2(out maxTolerance);

            if (minStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
            {
                angleDeviation.LowerDeviation = HelperFunctions.ConvertToDeg(minTolerance);
            }

            if (maxStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
            {
                angleDeviation.UpperDeviation = HelperFunctions.ConvertToDeg(maxTolerance);
            }

            // Must run after the bounds are set, because the symmetric case copies the negated
            // upper bound into the lower one and the basic case zeroes both.
            GetToleranceType(angleDeviation, dimension1);

            minStatus = (swDimensionToleranceWarning_e)dimension2.Tolerance.GetMinValue2(out minTolerance);
            maxStatus = (swDimensionToleranceWarning_e)dimension2.Tolerance.GetMaxValue2(out maxTolerance);

            // The raw tolerance is treated as millimetres, converted to the distance unit and
            // multiplied by 1000. With a millimetre distance unit, a raw 0.0001 stays 0.0001 after
            // the conversion and becomes 0.1.
            var tolUnit2 = UnitHandler.Instance.GetUnitByIdentifier("mm");

            if (minStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
            {
                distanceDeviation.LowerDeviation = Unit.Convert(minTolerance, tolUnit2, unit) * 1000;
            }

            if (maxStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
            {
                distanceDeviation.UpperDeviation = Unit.Convert(maxTolerance, tolUnit2, unit) * 1000;
            }

            GetToleranceType(distanceDeviation, dimension2);

            return testStep;
        }

        private TestStepBase CreateGeometricToleranceTestStep(DrawingElement element)
        {
            TestStepGeometricTolerance testStep = new TestStepGeometricTolerance();

            // A free geometric tolerance has no Gtol object, so only an empty step with defaults
            // is returned.
            if (element.ElementType == EnumElementType.Free)
            {
                return testStep;
            }

            var gtol = element.SolidWorksObject as Gtol;

            // The symbol of the first frame is upper-cased and stripped of angle brackets, then
            // matched on its ending. A symbol that matches no ending leaves Symbol at its default.
            string symbolString = gtol.GetFrameSymbols3(1)[0].ToUpperInvariant().Replace("<", "").Replace(">", "");

            if (symbolString.EndsWith("ANGULAR"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Angularity).Placeholder;
            }
            else if (symbolString.EndsWith("BETW"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Symmetry).Placeholder;
            }
            else if (symbolString.EndsWith("CIRC"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Roundness).Placeholder;
            }
            else if (symbolString.EndsWith("CONC"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Concentricity).Placeholder;
            }
            else if (symbolString.EndsWith("CYL"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Cylendricity).Placeholder;
            }
            else if (symbolString.EndsWith("FLAT"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Flatness).Placeholder;
            }
            else if (symbolString.EndsWith("LPROF"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.ProfileOfALine).Placeholder;
            }
            else if (symbolString.EndsWith("PARA"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Parallelism).Placeholder;
            }
            else if (symbolString.EndsWith("PERP"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Perpendiularity).Placeholder;
            }
            else if (symbolString.EndsWith("POSI"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Position).Placeholder;
            }
            else if (symbolString.EndsWith("SPROF"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.ProfileOfASurface).Placeholder;
            }
            else if (symbolString.EndsWith("SRUN"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Runout).Placeholder;
            }
            else if (symbolString.EndsWith("SORUN"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Runout).Placeholder;
            }
            else if (symbolString.EndsWith("STRAIGHT"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.Straightness).Placeholder;
            }
            else if (symbolString.EndsWith("TRUN"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.TotalRunOut).Placeholder;
            }
            else if (symbolString.EndsWith("TORUN"))
            {
                testStep.Symbol = SymbolInfo.GetByType(EnumSymbolType.TotalRunOut).Placeholder;
            }

            // Positions 0 and 1 of the first frame's values become the two tolerances, and
            // positions 2 to 4 the three datums; any missing position becomes an empty string.
            List<string> frameValues = new List<string>();
            frameValues.AddRange(gtol.GetFrameValues(1));

            testStep.Tolerance1 = frameValues.Count > 0 ?  frameValues[0] : "";
            testStep.Tolerance2 = frameValues.Count > 1 ? frameValues[1] : "";

            testStep.Datum1 = frameValues.Count > 2 ? frameValues[2] : "";
            testStep.Datum2 = frameValues.Count > 3 ? frameValues[3] : "";
            testStep.Datum3 = frameValues.Count > 4 ? frameValues[4] : "";

            testStep.Notes = gtol.GetBelowFrameTextAt(1);

            return testStep;
        }

        private TestStepBase CreateSurfaceSymbolTestStep(DrawingElement element)
        {
            TestStepSurface testStep = new TestStepSurface();

            // Free surface steps have no symbol object to read and keep their defaults.
            if (element.ElementType == EnumElementType.Free)
            {
                return testStep;
            }

            var note = element.SolidWorksObject as SFSymbol;

            // Text slots 1, 2, 3 and 7 of the symbol are read into machine allowance, process note
            // and the two roughness values; no other slot is read.
            testStep.MachineAllowance = note.GetText(1);

            // A lay direction not listed here leaves Direction at its default.
            switch ((swSFLaySym_e)note.GetDirectionOfLay())
            {
                case swSFLaySym_e.swSFNone:
                    testStep.Direction = EnumSurfaceDirection.Undefined;
                    break;

                case swSFLaySym_e.swSFCircular:
                    testStep.Direction = EnumSurfaceDirection.Centric;
                    break;

                case swSFLaySym_e.swSFCross:
                    testStep.Direction = EnumSurfaceDirection.Crossed;
                    break;

                case swSFLaySym_e.swSFMultiDir:
                    testStep.Direction = EnumSurfaceDirection.MultipleDirection;
                    break;

                case swSFLaySym_e.swSFParallel:
                    testStep.Direction = EnumSurfaceDirection.Parallel;
                    break;

                case swSFLaySym_e.swSFPerp:
                    testStep.Direction = EnumSurfaceDirection.Rectangular;
                    break;

                case swSFLaySym_e.swSFRadial:
                    testStep.Direction = EnumSurfaceDirection.Radial;
                    break;

                case swSFLaySym_e.swSFParticulate:
                    testStep.Direction = EnumSurfaceDirection.Undirected;
                    break;
            }

            testStep.ProcessNote = note.GetText(2);

            testStep.RoughnessValue1 = note.GetText(3);

            testStep.RoughnessValue2 = note.GetText(7);

            // Symbol types not listed, in either the standard or the JIS set, leave SurfaceType at
            // its default.
            switch ((swSFSymType_e)note.GetSymbol())
            {
                case swSFSymType_e.swSFBasic:
                case swSFSymType_e.swSFJIS_Surface_Texture_1:
                case swSFSymType_e.swSFJIS_Surface_Texture_2:
                case swSFSymType_e.swSFJIS_Surface_Texture_3:
                case swSFSymType_e.swSFJIS_Surface_Texture_4:
                case swSFSymType_e.swSFJIS_Basic:

                    testStep.SurfaceType = EnumSurfaceType.Default;

                    break;

                case swSFSymType_e.swSFMachining_Req:
                case swSFSymType_e.swSFJIS_Machining_Req:

                    testStep.SurfaceType = EnumSurfaceType.MachiningRequired;

                    break;

                case swSFSymType_e.swSFDont_Machine:
                case swSFSymType_e.swSFJIS_No_Machining:

                    testStep.SurfaceType = EnumSurfaceType.MaterialRemovalProhibited;

                    break;
            }

            return testStep;
        }

        private TestStepBase CreateDimensionTestStep(DrawingElement element)
        {
            TestStepDimension testStep = new TestStepDimension();

            if (element.ElementType == EnumElementType.Free)
            {
                return testStep;
            }

            var swModel = _addinApplication.SldWorksApplication.ActiveDoc as ModelDoc2;

            var displayDimension = element.SolidWorksObject as DisplayDimension;

            var dimension = displayDimension.GetDimension2(0);

            string stampPrefix = displayDimension.GetText((int)swDimensionTextParts_e.swDimensionTextPrefix);
            string stampSuffix = displayDimension.GetText((int)swDimensionTextParts_e.swDimensionTextSuffix);

            string stampBefore = displayDimension.GetText((int)swDimensionTextParts_e.swDimensionTextCalloutAbove);
            string stampAfter = displayDimension.GetText((int)swDimensionTextParts_e.swDimensionTextCalloutBelow);

            // The full dimension text is stored trimmed; null or empty text is kept as it is,
            // because Trim would throw on null.
            testStep.Text = displayDimension.GetText((int)swDimensionTextParts_e.swDimensionTextAll);

            if (!string.IsNullOrEmpty(testStep.Text))
            {
                testStep.Text = testStep.Text.Trim();
            }

            // Only angular dimensions count as the angle class; every other dimension type,
            // diameter and radius included, falls to the length class.
            switch ((swDimensionType_e)displayDimension.Type2)
            {
                case swDimensionType_e.swAngularDimension:
                    testStep.DimensionClass = Common.CommonTolerances.EnumDimensionClass.Angle;
                    break;

                default:
                    testStep.DimensionClass = Common.CommonTolerances.EnumDimensionClass.Length;
                    break;
            }

            switch ((swDimensionType_e)displayDimension.Type2)
            {
                case swDimensionType_e.swAngularDimension:
                    testStep.NominalValue.ValueType = EnumDimensionType.Angle;
                    break;

                case swDimensionType_e.swDiameterDimension:
                    testStep.NominalValue.ValueType = EnumDimensionType.Diameter;
                    break;

                case swDimensionType_e.swRadialDimension:
                    testStep.NominalValue.ValueType = EnumDimensionType.Radius;
                    break;

                default:
                    testStep.NominalValue.ValueType = EnumDimensionType.Length;
                    break;
            }

            double[] dimensions = dimension.GetValue3(1, null);

            switch ((swDimensionType_e)displayDimension.Type2)
            {
                case swDimensionType_e.swAngularDimension:
                    testStep.NominalValue.Value = dimensions[0];
                    break;

                default:
                    testStep.NominalValue.Value = dimensions[0];
                    break;
            }

            // A precision of -2 is replaced by the document's linear or angular preference,
            // depending on the parameter type. For any other parameter type it stays -2.
            int precision = displayDimension.GetPrimaryPrecision2();

            if (precision == -2)
            {
                switch ((swDimensionParamType_e)dimension.GetType())
                {
                    case swDimensionParamType_e.swDimensionParamTypeDoubleLinear:
                        precision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingLinearDimPrecision, (int)swUserPreferenceOption_e.swDetailingLinearDimension);
                        break;

                    case swDimensionParamType_e.swDimensionParamTypeDoubleAngular:
                        precision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingAngularDimPrecision, (int)swUserPreferenceOption_e.swDetailingAngleDimension);
                        break;
                }
            }

            testStep.NominalValue.Precision = precision;

            Unit unit = null;

            // The unit follows the document or the dimension, as in the chamfer code. For
            // parameter types other than linear and angular it stays null.
            switch ((swDimensionParamType_e)dimension.GetType())
            {
                case swDimensionParamType_e.swDimensionParamTypeDoubleLinear:
                    unit = HelperFunctions.ConvertToUnit((swLengthUnit_e)(displayDimension.GetUseDocUnits() ? element.Document.LengthUnit : displayDimension.GetUnits()));
                    break;

                case swDimensionParamType_e.swDimensionParamTypeDoubleAngular:
                    int angularUnit = displayDimension.GetUseDocUnits() ? (int)(swAngleUnit_e)element.Document.GetAngularUnits()[0] : displayDimension.GetUnits();
                    unit = HelperFunctions.ConvertToUnit((swAngleUnit_e)angularUnit);
                    break;
            }

            testStep.NominalValue.Unit = unit;

            Deviation deviation = new Deviation();
            testStep.NominalValue.Deviation = deviation;

            int tolPrecision = displayDimension.GetPrimaryTolPrecision2();

            if (tolPrecision == -2)
            {
                switch ((swDimensionParamType_e)dimension.GetType())
                {
                    case swDimensionParamType_e.swDimensionParamTypeDoubleLinear:
                        tolPrecision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingLinearTolPrecision, (int)swUserPreferenceOption_e.swDetailingLinearDimension);
                        break;

                    case swDimensionParamType_e.swDimensionParamTypeDoubleAngular:
                        tolPrecision = element.Document.Extension.GetUserPreferenceInteger((int)swUserPreferenceIntegerValue_e.swDetailingAngularTolPrecision, (int)swUserPreferenceOption_e.swDetailingAngleDimension);
                        break;
                }
            }

            // -3 reuses the nominal precision, which may itself have come from the document
            // preference above.
            if (tolPrecision == -3)
            {
                tolPrecision = precision;
            }

            deviation.Precision = tolPrecision;


            double minTolerance;
            double maxTolerance;

            var minStatus = (swDimensionToleranceWarning_e)dimension.Tolerance.GetMinValue2(out minTolerance);
            var maxStatus = (swDimensionToleranceWarning_e)dimension.Tolerance.GetMaxValue2(out maxTolerance);

            // Length tolerances are treated as millimetres, converted and multiplied by 1000, as
            // in the chamfer distance. Angular tolerances are converted from radians with no
            // factor: 0.01 rad with a degree unit gives about 0.573.
            if (unit.UnitClass == EnumUnitClass.Length)
            {
                var tempUnit = UnitHandler.Instance.GetUnitByIdentifier("mm");

                if (minStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
                {
                    deviation.LowerDeviation = Unit.Convert(minTolerance, tempUnit, unit) * 1000;
                }

                if (maxStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
                {
                    deviation.UpperDeviation = Unit.Convert(maxTolerance, tempUnit, unit) * 1000;
                }
            }
            else
            {
                var tempUnit = UnitHandler.Instance.GetUnitByIdentifier("rad");

                if (minStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
                {
                    deviation.LowerDeviation = Unit.Convert(minTolerance, tempUnit, unit);
                }

                if (maxStatus == swDimensionToleranceWarning_e.swDimensionTolerance_ValidForType)
                {
                    deviation.UpperDeviation = Unit.Convert(maxTolerance, tempUnit, unit);
                }
            }

            GetToleranceType(deviation, dimension);

            return testStep;
        }


        /// <summary>
        /// Despite its name this method writes to the deviation: it sets DeviationType from the
        /// dimension's tolerance type and adjusts the bounds already stored. Tolerance types not
        /// listed leave DeviationType unchanged.
        /// </summary>
        private void GetToleranceType(Deviation deviation, Dimension dimension)
        {
            switch ((swTolType_e)dimension.Tolerance.Type)
            {
                case swTolType_e.swTolBASIC:
                    deviation.DeviationType = EnumDeviationType.Value;


                    // A basic dimension has no tolerance band, so both bounds are forced to zero
                    // whatever was read before.
                    deviation.LowerDeviation = 0.0;
                    deviation.UpperDeviation = 0.0;
                    break;

                case swTolType_e.swTolSYMMETRIC:
                    deviation.DeviationType = EnumDeviationType.Value;

                    // Only the upper bound is taken as given and mirrored: an upper bound of 0.1
                    // gives a lower bound of -0.1.
                    deviation.LowerDeviation = deviation.UpperDeviation * -1;
                    break;

                case swTolType_e.swTolBILAT:
                case swTolType_e.swTolLIMIT:
                case swTolType_e.swTolBLOCK:
                case swTolType_e.swTolGeneral:
                    deviation.DeviationType = EnumDeviationType.Value;
                    break;

                case swTolType_e.swTolMIN:
                    deviation.DeviationType = EnumDeviationType.MIN;
                    break;

                case swTolType_e.swTolMAX:
                    deviation.DeviationType = EnumDeviationType.MAX;
                    break;

                case swTolType_e.swTolMETRIC:
                case swTolType_e.swTolFITWITHTOL:
                case swTolType_e.swTolFITTOLONLY:
                    deviation.DeviationType = EnumDeviationType.ISO;

                    // Fit tolerances store the hole fit text; if that is null or empty, the shaft
                    // fit text is used, and it may itself be empty.
                    string isoTol = dimension.Tolerance.GetHoleFitValue();

                    if (string.IsNullOrEmpty(isoTol))
                    {
                        isoTol = dimension.Tolerance.GetShaftFitValue();
                    }

                    deviation.ISODeviation = isoTol;

                    break;
            }
        }
    }
}
