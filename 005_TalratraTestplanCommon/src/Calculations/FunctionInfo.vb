' Supplies a fixed list of operators and function names that can be offered when building
' calculation formulas. The list is built on the first request and reused after that. Each entry's
' display name and placeholder are identical, and ToString returns the display name so list
' controls show it.
Namespace Talratra.Testplan.Common.Calculations
Public Class FunctionInfo

    ''' <summary>
    ''' Shared cache filled on the first GetList call. The same List instance is returned to every
    ''' caller, so an entry added or removed by one caller is seen by all later callers.
    ''' </summary>
    Private Shared mFunctionList As List(Of FunctionInfo)


    ''' <summary>
    ''' Private, so entries can only be created inside GetList.
    ''' </summary>
    Private Sub New(DisplayName As String, Placeholder As String)
        _DisplayName = DisplayName
        _Placeholder = Placeholder
    End Sub

    Public ReadOnly Property DisplayName As String

    Public ReadOnly Property Placeholder As String

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    Public Shared Function GetList() As List(Of FunctionInfo)

        ' Entries are added in this order: logical operators, arithmetic, comparisons, math
        ' functions, then if and the conversion helpers. Controls bound to the list show them in
        ' that order.
        If mFunctionList Is Nothing Then
            mFunctionList = New List(Of FunctionInfo)
            mFunctionList.Add(New FunctionInfo("Or", "Or"))
            mFunctionList.Add(New FunctionInfo("And", "And"))
            mFunctionList.Add(New FunctionInfo("Not", "Not"))

            mFunctionList.Add(New FunctionInfo("+", "+"))
            mFunctionList.Add(New FunctionInfo("-", "-"))
            mFunctionList.Add(New FunctionInfo("*", "*"))
            mFunctionList.Add(New FunctionInfo("/", "/"))

            mFunctionList.Add(New FunctionInfo("=", "="))
            mFunctionList.Add(New FunctionInfo("!=", "!="))
            mFunctionList.Add(New FunctionInfo("<", "<"))
            mFunctionList.Add(New FunctionInfo("<=", "<="))
            mFunctionList.Add(New FunctionInfo(">", ">"))
            mFunctionList.Add(New FunctionInfo(">=", ">="))

            mFunctionList.Add(New FunctionInfo("Abs", "Abs"))
            mFunctionList.Add(New FunctionInfo("Ceiling", "Ceiling"))
            mFunctionList.Add(New FunctionInfo("Floor", "Floor"))
            mFunctionList.Add(New FunctionInfo("Log", "Log"))
            mFunctionList.Add(New FunctionInfo("Log10", "Log10"))
            mFunctionList.Add(New FunctionInfo("Pow", "Pow"))
            mFunctionList.Add(New FunctionInfo("Round", "Round"))

            mFunctionList.Add(New FunctionInfo("if", "if"))
            mFunctionList.Add(New FunctionInfo("ConvertToDouble", "ConvertToDouble"))
            mFunctionList.Add(New FunctionInfo("GetDouble", "GetDouble"))
        End If

        Return mFunctionList
    End Function

End Class
End Namespace
