Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Project

Namespace Talratra.Testplan.Common.Export.JALNENOR

    ''' <summary>
    ''' Contains mapping information for a single parameter
    ''' </summary>
    Public Class ParameterMappingInfo
        ''' <summary>
        ''' Parameter to map
        ''' </summary>
        Public ReadOnly Property Parameter As ParameterDefinition
        ''' <summary>
        ''' Mapped JALNENOR values
        ''' </summary>
        Public ReadOnly Property JALNENORValues As List(Of ValueInfo) = New List(Of ValueInfo)

        ''' <summary>
        ''' Only the parameter is set here; JALNENORValues starts empty and, being read-only, is filled
        ''' in place rather than replaced.
        ''' </summary>
        Public Sub New(Parameter As ParameterDefinition)
            Me.Parameter = Parameter
        End Sub
    End Class

End Namespace
