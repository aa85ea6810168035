Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Contains an error for an export validation.
''' </summary>
Public Class ExportValidationError
    ''' <summary>
    ''' Both values are stored as display text already formatted by the caller, not as numbers.
    ''' </summary>
    Private _Message As String
    Private _CurrentValue As String
    Private _CompareValue As String

    ''' <summary>
    ''' Creates a new validation error.
    ''' </summary>
    ''' <param name="Message">The error message.</param>
    ''' <param name="CurrentValue">The current value.</param>
    ''' <param name="CompareValue">The compare value.</param>
    Public Sub New(Message As String, CurrentValue As String, CompareValue As String)
        ' Any argument may be Nothing; nothing is checked here.
        Me._Message = Message
        Me._CurrentValue = CurrentValue
        Me._CompareValue = CompareValue
    End Sub

    ''' <summary>
    ''' Gets validation error message.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Message As String
        Get
            Return _Message
        End Get
    End Property

    ''' <summary>
    ''' Gets current value.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CurrentValue As String
        Get
            Return _CurrentValue
        End Get
    End Property

    ''' <summary>
    ''' Gets compare value.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CompareValue As String
        Get
            Return _CompareValue
        End Get
    End Property

End Class
End Namespace
