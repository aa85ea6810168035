' Holds the export dialog's defaults and converts them both ways. ToExportOption builds an
' ExportOptions from the defaults, and Update copies a finished ExportOptions back into them, so
' one object can seed the next export with the last one's choices. A common tolerance class is
' kept only by name and is looked up again in the settings handler's class list each time options
' are built.
Imports Talratra.Testplan.Common.TestplanTypes

Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Configuration for a <see cref="ExportOptionsPanel"/>
''' </summary>
Public Class ExportOptionsSettings
    ''' <summary>
    ''' Product name with suffix like _ModuleA_GS_V1_0<para/>
    ''' can bee mostly ignored because top default ui is preselected with "<see cref="TestplanTypes.TestplanType.Prototype"/>"
    ''' </summary>
    Public TargetFileName As String
    ''' <summary>
    ''' Starts as an empty list, so callers add entries rather than assign a new list.
    ''' </summary>
    Public SupportedFileTypes As New List(Of ExportFileType)
    Public Property TestplanTypes As New List(Of TestplanType)
    Public Property DefaultTestplanType As TestplanType
    Public DefaultFileType As ExportFileType

    Public DefaultExcelTemplateFile As String

    Public DefaultHideWorksheet As Boolean = False
    Public DefaultPrefix As String
    Public DefaultExportPath As String

    Public DefaultExportPDF As Boolean = False
    Public DefaultExportPDFSource As Boolean = False
    Public DefaultExportAuthorData As Boolean = False
    Public DefaultExportHeader As Boolean = True

    Public DefaultAddCommonTolerances As Boolean
    Public DefaultCustomToleranceActive As Boolean
    ''' <summary>
    ''' Stores only the class name, not the class object; ToExportOption resolves it by name.
    ''' </summary>
    Public DefaultToleranceClass As String
    Public DefaultToleranceLength As CustomToleranceInfo
    Public DefaultToleranceChamfer As CustomToleranceInfo
    Public DefaultToleranceAngle As CustomToleranceInfo

    Public EnablePDFExport As Boolean = False
    Public EnableAuthorExport As Boolean = True

    ''' <summary>
    ''' Select if the "testplan part" UI should be enabled
    ''' </summary>
    Public EnableTestplanSelection As Boolean = True


    ''' <summary>
    ''' Custom tolerance and a named class are exclusive here: exactly one of the two branches fills
    ''' in tolerance data.
    ''' </summary>
    Public Function ToExportOption(CommonToleranceSettingsHandler As CommonTolerances.SettingsHandler) As ExportOptions
        Dim options As New ExportOptions
        options.ExportPath = DefaultExportPath
        options.FileType = DefaultFileType
        options.TargetFileName = TargetFileName
        options.TemplateFileName = DefaultExcelTemplateFile
        options.HideWorksheet = DefaultHideWorksheet
        options.CreatePDF = DefaultExportPDF
        options.CreatePDFSource = DefaultExportPDFSource
        options.Prefix = DefaultPrefix
        options.TestplanType = DefaultTestplanType
        options.ExportHeader = DefaultExportHeader
        options.ExportAuthorData = DefaultExportAuthorData

        options.AddCommonTolerances = DefaultAddCommonTolerances
        ' In the custom branch only the three entries are copied and ToleranceClass stays Nothing,
        ' so UpdateCustomToleranceClass must run before the class is used.
        If DefaultCustomToleranceActive Then
            options.UseCustomTolerance = True
            options.CustomToleranceAngle = DefaultToleranceAngle
            options.CustomToleranceChamfer = DefaultToleranceChamfer
            options.CustomToleranceLength = DefaultToleranceLength
        Else
            ' If no class has that name, ToleranceClass is Nothing; if several share it, the first
            ' in handler order wins.
            Dim toleranceClass = (From c In CommonToleranceSettingsHandler.CommonToleranceClasses Where c.Name = DefaultToleranceClass).FirstOrDefault
            options.ToleranceClass = toleranceClass
        End If

        Return options
    End Function

    ''' <summary>
    ''' Mirrors ToExportOption field for field, so a value written here comes back out on the next
    ''' ToExportOption.
    ''' </summary>
    Public Sub Update(ExportOptions As ExportOptions)
        DefaultExportPath = ExportOptions.ExportPath
        DefaultFileType = ExportOptions.FileType
        TargetFileName = ExportOptions.TargetFileName
        DefaultExcelTemplateFile = ExportOptions.TemplateFileName
        DefaultHideWorksheet = ExportOptions.HideWorksheet
        DefaultExportPDF = ExportOptions.CreatePDF
        DefaultExportPDFSource = ExportOptions.CreatePDFSource
        DefaultPrefix = ExportOptions.Prefix
        DefaultTestplanType = ExportOptions.TestplanType
        DefaultExportHeader = ExportOptions.ExportHeader
        DefaultExportAuthorData = ExportOptions.ExportAuthorData

        DefaultAddCommonTolerances = ExportOptions.AddCommonTolerances
        ' The custom branch keeps the previous DefaultToleranceClass, so a named class chosen
        ' earlier is still there when custom tolerance is switched off again. It also avoids
        ' saving the name of a class built by UpdateCustomToleranceClass.
        If ExportOptions.UseCustomTolerance Then
            DefaultCustomToleranceActive = True
            DefaultToleranceAngle = ExportOptions.CustomToleranceAngle
            DefaultToleranceChamfer = ExportOptions.CustomToleranceChamfer
            DefaultToleranceLength = ExportOptions.CustomToleranceLength
        Else
            ' The custom entries are cleared, so switching custom tolerance back on later starts
            ' without the old values.
            DefaultCustomToleranceActive = False
            DefaultToleranceAngle = Nothing
            DefaultToleranceChamfer = Nothing
            DefaultToleranceLength = Nothing
            ' A missing class is stored as an empty name, and the lookup in ToExportOption then
            ' yields no class unless one has that name.
            If ExportOptions.ToleranceClass Is Nothing Then
                DefaultToleranceClass = ""
            Else
                DefaultToleranceClass = ExportOptions.ToleranceClass.Name
            End If

        End If
    End Sub

End Class
End Namespace
