Imports System.IO
Imports System.Windows.Forms
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.TestplanTypes
Imports Talratra.Testplan.Common.Units

''' <summary>
''' Every settings handler writes its file, and a new handler on the same folder reads back what
''' was written.
''' </summary>
<Collection("Common")>
Public Class CommonSettingsTests

    <Fact>
    Public Sub ApplicationLicenceAndWindowSettingsAreReadBack()
        ' All handlers below share the folder of a new CommonSettings.
        Dim folder = New CommonSettings().Folder
        Dim values As New Settings.SettingsHandler(folder)
        values.InitCommonSettings(folder, "")
        values.SetCustomDblValue("StampRadius", 0.5)
        values.SetCustomBoolValue("FillArrow", False)
        values.SetCommonStringValue("Layer", "Stamps")
        ' Nothing is saved explicitly, so the read-back shows that each Set call already writes
        ' the file.
        Dim valuesAgain As New Settings.SettingsHandler(folder)
        valuesAgain.InitCommonSettings(folder, "")
        ' The key is looked up as stampradius, so names match regardless of case.
        Assert.Equal(0.5, valuesAgain.GetCustomDblValue("stampradius", 1))
        Assert.False(valuesAgain.GetCustomBoolValue("FillArrow", True))
        Assert.Equal("Stamps", valuesAgain.GetCommonStringValue("Layer", ""))
        ' A key never written returns the supplied default.
        Assert.Equal(7, valuesAgain.GetCommonIntValue("Missing", 7))
        ' A value that is no number, as one left empty, reads as the default like a missing one.
        values.SetCommonStringValue("TextHeight", "")
        ' Read from the same handler that stored the empty string.
        Assert.Equal(2.5, values.GetCommonDblValue("TextHeight", 2.5))
        ' A setting saved empty and then set again keeps one row.
        For Each value In {Nothing, "ISO 2768-m", Nothing, "ISO 2768-f"}
            values.SetCustomStringValue("TableToleranceClass", value)
        Next
        ' Element names are qualified with the root element's namespace, or the lookups would find
        ' nothing.
        Dim file = XElement.Load(values.CustomSettingsFileName())
        Assert.Equal({"ISO 2768-f"}, file.Elements().Where(Function(r) CStr(r.Element(file.Name.Namespace + "Name")) = "TableToleranceClass").Select(Function(r) CStr(r.Element(file.Name.Namespace + "Value"))))

        ' Unlike the handler above, the licence handler writes only on Save.
        Dim licence As New Licensing.SettingsHandler("License.settings", folder, folder) With {.LicenseMode = "SERVER", .ServerName = "localhost", .Port = 9000}
        licence.Save()
        Dim licenceAgain As New Licensing.SettingsHandler("License.settings", folder, folder)
        Assert.Equal("SERVER", licenceAgain.LicenseMode)
        Assert.Equal(9000, licenceAgain.Port)

        ' The saved form is 400 by 300 with the splitter at 120; the second form starts at its
        ' default size with the splitter at 50.
        Using form As New Form With {.FormBorderStyle = FormBorderStyle.Sizable, .StartPosition = FormStartPosition.Manual, .Bounds = New Drawing.Rectangle(20, 30, 400, 300)}
            Dim split As New SplitContainer With {.Size = New Drawing.Size(400, 300), .SplitterDistance = 120}
            Dim windows As New Forms.SettingsHandler(folder)
            windows.SaveWindowSettings(form, "Test.Form")
            windows.SaveSplitterPosition(split, "Test.Split")
        End Using
        Using form As New Form With {.FormBorderStyle = FormBorderStyle.Sizable}
            Dim split As New SplitContainer With {.Size = New Drawing.Size(400, 300), .SplitterDistance = 50}
            Dim windows As New Forms.SettingsHandler(folder)
            windows.RestoreWindowSettings(form, "Test.Form")
            windows.RestoreSplitterPosition(split, "Test.Split")
            ' Restoring brings back the saved size and splitter distance.
            Assert.Equal(New Drawing.Size(400, 300), form.Size)
            Assert.Equal(120, split.SplitterDistance)
        End Using
    End Sub

    <Fact>
    Public Sub DefinitionsOfParametersPropertiesCalculationsTablesAndTypesAreReadBack()
        Dim settings As New CommonSettings
        ' Each handler is saved on its own; the new handlers below read only what reached the
        ' files.
        settings.ProjectSettings.ParameterDefinitionList.Add(New ParameterDefinition("ORDER", "Order", EnumParameterType.Integer, "1", SourceType.GetByKey(SourceType.SOURCE_MANUAL), 0, ""))
        settings.ProjectSettings.Save()
        ' The first shipped property definition is renamed; its list values are left as shipped.
        Dim equipment = settings.PropertySettings.PropertyDefinitions.First()
        equipment.DisplayName = "Gauge used"
        settings.PropertySettings.Save()
        settings.CalculationSettings.Calculations.Add(New Calculations.CalculationDefinition With {
            .Id = Guid.NewGuid(), .Name = "Max", .ResultType = Calculations.EnumResultType.Float, .ExportType = ExportTypeInfo.TypeList.First(), .Formula = "{v} + {ud}"})
        settings.CalculationSettings.Save()
        ' ReloadSettings runs before the width is edited.
        Dim tables As New Tables.SettingsHandler(settings.Folder, settings.InstallationPath, True)
        tables.ReloadSettings()
        tables.TableDefinitionList.Single().Columns.First().Width = 123
        tables.Save()
        Dim type As New TestplanType With {.Key = "A", .DisplayName = "Main", .Layer = "Stamps"}
        type.StampDefinition.Radius = 0.8
        ' A types handler registers itself with the process-wide TestplanTypeHandler: the add-in's
        ' own registration and active type come back at the end.
        Dim registered = TestplanTypeHandler.SettingsHandler
        Dim active = TestplanTypeHandler.Instance.ActiveType
        ' The handler's list begins with the type passed in, key A; GetNextTestplanTypeKey then
        ' yields B.
        Dim types As New TestplanTypes.SettingsHandler(settings.Folder, type)
        types.TestplanTypes.Add(New TestplanType With {.Key = types.GetNextTestplanTypeKey(), .DisplayName = "Second", .Layer = ""})
        types.Save()

        Dim parameters As New Talratra.Testplan.Common.Project.SettingsHandler(settings.Folder)
        Assert.Equal(EnumParameterType.Integer, parameters.ParameterDefinitionList.Single().ParameterType)
        Dim properties As New Properties.SettingsHandler(settings.Folder, settings.InstallationPath)
        Assert.Equal("Gauge used", properties.PropertyDefinitions.First().DisplayName)
        ' 4 is the shipped number of list values; renaming the definition does not change it.
        Assert.Equal(4, properties.PropertyDefinitions.First().ListValues.Count)
        Dim calculationsAgain As New Calculations.SettingsHandler(settings.Folder)
        Assert.Equal("{v} + {ud}", calculationsAgain.Calculations.Single().Formula)
        Dim tablesAgain As New Tables.SettingsHandler(settings.Folder, settings.InstallationPath, True)
        Assert.Equal(123.0, tablesAgain.TableDefinitionList.Single().Columns.First().Width)
        ' 5 columns means only the width changed, not the number of columns.
        Assert.Equal(5, tablesAgain.TableDefinitionList.Single().Columns.Count)
        Dim typesAgain As New TestplanTypes.SettingsHandler(settings.Folder, New TestplanType)
        Assert.Equal({"A", "B"}, typesAgain.TestplanTypes.Select(Function(t) t.Key).ToArray())
        Assert.Equal(0.8, typesAgain.TestplanTypes(0).StampDefinition.Radius)
        ' The lowercase key b finds the type, and Same shows that the most recently constructed
        ' handler, typesAgain, is the registered one.
        Assert.Same(typesAgain.TestplanTypes(1), TestplanTypeHandler.Instance.GetTypeByKey("b"))
        TestplanTypeHandler.SettingsHandler = registered
        TestplanTypeHandler.Instance.ActiveType = active
    End Sub

    <Fact>
    Public Sub ExportMappingsOptionsAndToleranceClassesAreReadBack()
        Dim settings As New CommonSettings
        Dim dimensionType = ExportTypeInfo.TypeList.First(Function(t) t.ID = "Dimension")
        ' Position 6 puts the new column after the shipped ones; 7 columns are read back below.
        Dim column As New ColumnInfo With {.Name = "Text", .Position = 6}
        settings.ExportSettings.Columns.Add(column)
        settings.ExportSettings.GetMappingByValue(dimensionType.Values.First(Function(v) v.CalculationShortName = "{tx}")).Column = column
        settings.ExportSettings.ExportOptions.DefaultFileType = ExportFileType.FileTypes.First(Function(t) t.Extension = ".csv")
        settings.ExportSettings.ExportOptions.DefaultToleranceAngle = New CustomToleranceInfo With {.MinValue = -1, .MaxValue = 1, .Unit = Unit.GetByUnit("°")}
        ' Options and the columns with their mappings are saved by separate calls, and both are
        ' needed for the read-back.
        settings.ExportSettings.SaveExportOptions()
        settings.ExportSettings.Save()
        Dim jalnenor = CType(settings.GetCustomSettingsHandlerByName("JALNENORExportSettingsHandler"), Export.JALNENOR.SettingsHandler)
        Dim text = jalnenor.GetMappingByValue(dimensionType.Values.First(Function(v) v.CalculationShortName = "{tx}"))
        ' The text mapping carries no values before this, which is why Single on the read-back
        ' succeeds.
        text.JALNENORValues.Add(Talratra.Testplan.Common.JALNENOR.ValueInfo.CharacteristicValues.First(Function(v) v.Key = "K2091"))
        jalnenor.Save()
        Dim tolerances = settings.ToleranceSettings
        Dim userSet As New SetInfo(0, "Own", DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Length), Unit.GetByUnit("in"), DefinitionType.GetDefinitionTypeByType(EnumSetDefinitionType.PrecisionBased), False)
        userSet.PrecisionRows.Add(New PrecisionRowInfo(1, 0.01))
        ' The set is saved before the class that contains it.
        tolerances.SaveCommonToleranceSet(userSet)
        Dim userClass As New ClassInfo(0, "Own class", False)
        userClass.Sets.Add(userSet)
        tolerances.SaveCommonToleranceClass(userClass)

        Dim exportAgain As New Export.SettingsHandler(settings.Folder, settings.Folder, New CustomExportOptions)
        Assert.Equal(7, exportAgain.Columns.Count)
        Assert.Equal("Text", exportAgain.Mappings.Single(Function(m) m.Value.CalculationShortName = "{tx}" AndAlso m.Value.TypeInfo.ID = "Dimension").Column.Name)
        Assert.Equal(".csv", exportAgain.ExportOptions.DefaultFileType.Extension)
        ' Units are looked up as shared instances, so the read-back must return the very same
        ' object.
        Assert.Same(Unit.GetByUnit("°"), exportAgain.ExportOptions.DefaultToleranceAngle.Unit)
        Dim jalnenorAgain As New Export.JALNENOR.SettingsHandler(settings.Folder, settings.ProjectSettings)
        Assert.Equal("K2091", jalnenorAgain.Mappings.Single(Function(m) m.Value.CalculationShortName = "{tx}" AndAlso m.Value.TypeInfo.ID = "Dimension").JALNENORValues.Single().Key)
        Dim tolerancesAgain As New CommonTolerances.SettingsHandler(settings.Folder, settings.InstallationPath)
        Dim own = tolerancesAgain.CommonToleranceClasses.Single(Function(c) c.Name = "Own class")
        Assert.False(own.BuildIn)
        Assert.Same(Unit.GetByUnit("in"), own.Sets.Single().Unit)
        Assert.Equal(0.01, own.Sets.Single().PrecisionRows.Single().Deviation)
        ' The first class read back is built in, while the user class is stored with BuildIn
        ' False.
        Assert.True(tolerancesAgain.CommonToleranceClasses.First().BuildIn)
    End Sub
End Class
