Imports Talratra.Testplan.Common.IO

Namespace Talratra.Testplan.Common.Calculations

''' <summary>
''' Manages loading and saving calculations from the calculation settings file
''' </summary>
''' <remarks></remarks>
Public Class SettingsHandler
    Implements ICustomSettingsHandler


    Public Const SETTINGSHANDLER_NAME As String = "CalculationsSettingsHandler" 'corresponds to property item in Settings.settings


    ''' <summary>
    ''' Filename for calculation settings
    ''' </summary>
    Private Const CALCULATIONSETTINGS_FILENAME As String = "Calculation.settings" '...\Common\...


    Public Property CommonSettingsPath As String


    ''' <summary>
    ''' Name of settings handler
    ''' </summary>
    Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
        Get
            Return SETTINGSHANDLER_NAME
        End Get
    End Property


    Public ReadOnly Property Calculations As New List(Of CalculationDefinition)


    Sub New(CommonSettingsPath As String)
        Me.CommonSettingsPath = CommonSettingsPath
        InitCalculationSettings
    End Sub


    ''' <summary>
    ''' Updates common settings path, copies the calculation settings file if needed and reloads calculations
    ''' </summary>
    ''' <param name="NewSettingsPath">Path containing the calculation settings file</param>
    Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
        ' The old file path must be taken before CommonSettingsPath is overwritten on the next
        ' line.
        Dim oldFile = System.IO.Path.Combine (CommonSettingsPath, CALCULATIONSETTINGS_FILENAME)
        CommonSettingsPath = NewSettingsPath
        Dim newFile = System.IO.Path.Combine (CommonSettingsPath, CALCULATIONSETTINGS_FILENAME)

        ' Copies only when the new folder has no calculation file, so an existing file there is
        ' never overwritten. If the copy fails, the calculations already loaded are kept and not
        ' reloaded from the new path.
        If System.IO.File.Exists (oldFile) AndAlso System.IO.File.Exists (newFile) = False Then
            Try
                System.IO.File.Copy (oldFile, newFile)
            Catch ex As Exception
                'skip files which could not be copied
                Return
            End Try
        End If

        ReloadSettings
    End Sub

    ''' <summary>
    ''' Reloads calculations
    ''' </summary>
    Public Sub ReloadSettings()
        ' Clearing first is required because InitCalculationSettings only appends. Without it
        ' every reload would duplicate entries.
        Me.Calculations.Clear
        InitCalculationSettings
    End Sub

    ''' <summary>
    ''' Loads calculations from settings file
    ''' </summary>
    Public Sub InitCalculationSettings()

        ' If the file does not exist, nothing is added and the list stays as it was.
        Dim calculationsSettingsPath = System.IO.Path.Combine (Me.CommonSettingsPath, CALCULATIONSETTINGS_FILENAME)

        If System.IO.File.Exists (calculationsSettingsPath) Then
            Dim settings As New CalculationSettings
            settings.ReadXml (calculationsSettingsPath)

            For Each calcDef In settings.Calculations
                ' Rows that lack Id, ResultType or ExportType, or whose ExportType ID is unknown,
                ' are skipped silently. Because Save rewrites the whole file from Calculations,
                ' these rows are dropped on the next save.
                If calcDef.IsIdNull = False AndAlso calcDef.IsResultTypeNull = False AndAlso calcDef.IsExportTypeNull = False Then
                    Dim ExportType = Export.ExportTypeInfo.TypeList.FirstOrDefault (Function(t) t.ID = calcDef.ExportType)
                    If ExportType IsNot Nothing Then
                        ' A missing Formula or Name is loaded as an empty string.
                        Dim calculation As New CalculationDefinition With {
                               .Id = calcDef.Id,
                               .ResultType = calcDef.ResultType,
                               .ExportType = ExportType,
                               .Formula = IIf(calcDef.IsFormulaNull, "", calcDef.Formula),
                               .Name = IIf(calcDef.IsNameNull, "", calcDef.Name)
                           }

                        Me.Calculations.Add (calculation)
                    End IF
                End If
            Next

        End If

    End Sub


    ''' <summary>
    ''' Save settings
    ''' </summary>
    Public Sub Save()
        ' Builds a fresh data set from Calculations and replaces the whole file. Entries that were
        ' never loaded are not kept.
        Dim calculationsSettingsPath = System.IO.Path.Combine (Me.CommonSettingsPath, CALCULATIONSETTINGS_FILENAME)

        Dim settings As New CalculationSettings
        For Each calculation In Calculations
            Dim calcSetting = settings.Calculations.NewCalculationsRow
            calcSetting.Id = calculation.Id
            calcSetting.Name = calculation.Name
            calcSetting.Formula = calculation.Formula
            calcSetting.ResultType = calculation.ResultType
            ' ExportType must be set on every calculation, or this line throws.
            calcSetting.ExportType = calculation.ExportType.ID
            settings.Calculations.AddCalculationsRow (calcSetting)
        Next

        settings.WriteXml (calculationsSettingsPath)
    End Sub

End Class
End Namespace
