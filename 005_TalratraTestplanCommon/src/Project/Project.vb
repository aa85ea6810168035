' Holds a project's drawing file, test steps and parameters, and serves as the number validator
' for test steps. The numbering helpers look at the whole project or at one page only.
' GetTestStepData sorts the step list in place by number and turns each step into string rows for
' export. Every failing step is collected, and they are reported together in one exception instead
' of as partial output.
Namespace Talratra.Testplan.Common.Project

    Public Class Project

        Implements Common.TestStep.INumberValidator

        Public Property DrawingFile As String
        Public ReadOnly Property TestSteps As List(Of Common.TestStep.TestStepBase) = New List(Of Common.TestStep.TestStepBase)
        Public ReadOnly Property ProjectParameters As List(Of ProjectParameter) = New List(Of ProjectParameter)

        ''' <summary>
        ''' Returns one more than the highest number in scope, or 1 when the scope is empty. For
        ''' example, steps numbered 3 and 7 on page 2 give 8 for page 2.
        ''' </summary>
        Public Function GetNextTestStepNumber(ByVal page As Integer) As Integer
            Dim NextTestStepNumber As Integer = 1
            Dim Steps As List(Of Common.TestStep.TestStepBase) = TestSteps
            ' Any negative page, not only -1, means the whole project.
            If page > -1 Then
                Steps = (From t As Common.TestStep.TestStepBase In TestSteps Where t.Page = page).ToList()
            End If
            If Steps.Count > 0 Then
                NextTestStepNumber = Steps.Max(Function(t As Common.TestStep.TestStepBase) t.Number) + 1
            End If

            Return NextTestStepNumber
        End Function

        Public Function GetTestStepData(ByVal exportOptions As Export.ExportOptions, ByVal exportSettings As Export.SettingsHandler, ByVal addIdColumns As Boolean) As List(Of String())
            ' The custom tolerance class is refreshed first so that ToleranceClass has current
            ' values when it is read below.
            exportOptions.UpdateCustomToleranceClass()
            Return GetTestStepData(exportSettings.Mappings, exportSettings.Columns.Count, exportOptions.ToleranceClass, addIdColumns)
        End Function

        Public Function GetTestStepData(ByVal mappings As List(Of Export.MappingInfo), ByVal columns As Integer, ByVal toleranceClass As Common.CommonTolerances.ClassInfo, ByVal addIdColumns As Boolean) As List(Of String())
            Dim DataList As New List(Of String())

            ' This sort changes the order of TestSteps itself, and that order lasts after export.
            TestSteps.Sort(New TestStep.SortTestStepByNumber())
            Dim Errors As New List(Of Export.ExportErrorInfo)
            For Each TestStep As Common.TestStep.TestStepBase In TestSteps
                ' One step that fails does not stop the others. Its number, type display name and
                ' message are recorded.
                Try
                    DataList.AddRange(TestStep.ToDataArray(mappings, columns, addIdColumns, toleranceClass))
                Catch ex As Exception
                    Errors.Add(New Export.ExportErrorInfo(TestStep.Number, Common.TestStep.TestStepInfo.GetByType(TestStep.TestStepType).DisplayName, ex.Message, Nothing))
                End Try
            Next

            ' If even one step failed, no data is returned at all.
            If Errors.Count > 0 Then
                Throw New Export.ExportException(Errors)
            End If

            Return DataList
        End Function

        Public Function ValidateNumber(ByVal Number As Integer) As Boolean Implements Common.TestStep.INumberValidator.ValidateNumber
            ' Calling without a page checks the number against every step in the project.
            Return ValidateNumber(Number, -1)
        End Function


        ''' <summary>
        ''' True means the number is free, meaning no step in scope uses it.
        ''' </summary>
        Public Function ValidateNumber(ByVal Number As Integer, ByVal Page As Integer) As Object Implements Common.TestStep.INumberValidator.ValidateNumber
            'Check if any test step has this number
            If Page = -1 Then
                Return (From t As Common.TestStep.TestStepBase In TestSteps Where t.Number = Number).LongCount = 0
            End If
            Return (From t As Common.TestStep.TestStepBase In TestSteps Where t.Page = Page Where t.Number = Number).LongCount = 0
        End Function

    End Class
End Namespace
