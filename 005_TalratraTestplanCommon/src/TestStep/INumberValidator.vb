Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep
Public Interface INumberValidator
    ''' <summary>
    ''' The overloads differ by a page argument; the paged form returns Object, so under Option
    ''' Strict callers must cast its result.
    ''' </summary>
    Function ValidateNumber(Number As Integer) As Boolean
    Function ValidateNumber(Number As Integer, Page As Integer) As Object
End Interface
End Namespace
