' Carries every choice for a single testplan export: target and template files, output flags,
' prefix, testplan type and the tolerance class. UpdateCustomToleranceClass turns the three custom
' tolerance entries into a ToleranceClass. It must run after those entries are set and before
' ToleranceClass is read, otherwise ToleranceClass still holds whatever was assigned earlier.
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestplanTypes

Namespace Talratra.Testplan.Common.Export
''' <summary>
''' All information needed to export an testplan
''' </summary>
Public Class ExportOptions
    Public Property ExportPath As String
    Public Property FileType As ExportFileType
    Public Property TargetFileName As String
    Public Property TemplateFileName As String

    Public Property HideWorksheet As Boolean = False
    Public Property CreatePDF As Boolean = False
    Public Property CreatePDFSource As Boolean = False
    Public Property ExportAuthorData As Boolean = False

    Public Property Prefix As String
    Public Property TestplanType As TestplanType

    Public Property ExportHeader As Boolean = True
    Public Property AddCommonTolerances As Boolean = False

    Public Property UseCustomTolerance As Boolean = False
    Public Property ToleranceClass As CommonTolerances.ClassInfo
    Public Property CustomToleranceLength As CustomToleranceInfo
    Public Property CustomToleranceChamfer As CustomToleranceInfo
    Public Property CustomToleranceAngle As CustomToleranceInfo

    ''' <summary>
    ''' updates the tolerance class with UseCustomTolerance is true.
    ''' </summary>
    Public Sub UpdateCustomToleranceClass()
        ' When custom tolerances are off, ToleranceClass is left untouched. When they are on, all
        ' three custom entries must be set, because each one's Unit is read.
        If UseCustomTolerance = True Then
            ' The class is rebuilt on each call, so repeated calls give a new instance rather than
            ' piling more sets onto an old one.
            Dim ct As New ClassInfo(-12, "Custom", True)
            Dim si As New SetInfo(-1, "Length", DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Length), CustomToleranceLength.Unit, DefinitionType.GetDefinitionTypeByType(EnumSetDefinitionType.TableBased), True)
            ' Each set has one table row covering nominal values from 0 to Double.MaxValue, so any
            ' size lands in it. MinValue is passed negated: a MinValue of 0.1 goes in as -0.1,
            ' while MaxValue goes in unchanged.
            Dim tr As New TableRowInfo(0, Double.MaxValue, -CustomToleranceLength.MinValue, CustomToleranceLength.MaxValue)

            'length
            si.TableRows.Add(tr)
            ct.Sets.Add(si)

            'chamfer
            si = New SetInfo(-2, "Chamfer", DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Length), CustomToleranceChamfer.Unit, DefinitionType.GetDefinitionTypeByType(EnumSetDefinitionType.TableBased), True)
            tr = New TableRowInfo(0, Double.MaxValue, -CustomToleranceChamfer.MinValue, CustomToleranceChamfer.MaxValue)
            si.TableRows.Add(tr)
            ct.Sets.Add(si)

            'angle
            si = New SetInfo(-3, "Angle", DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Angle), CustomToleranceAngle.Unit, DefinitionType.GetDefinitionTypeByType(EnumSetDefinitionType.TableBased), True)
            tr = New TableRowInfo(0, Double.MaxValue, -CustomToleranceAngle.MinValue, CustomToleranceAngle.MaxValue)
            si.TableRows.Add(tr)
            ct.Sets.Add(si)

            'update custom tolerance
            ToleranceClass = ct
        End If
    End Sub
End Class
End Namespace
