' Converts project parameter values to and from strings according to the type set in their
' definition, and lists the parameter types that can be chosen. A ProjectParameter pairs a shared
' ParameterDefinition with a value object. Its constructor seeds that value by parsing the
' definition's default text with DeserializeFromString, so default values are expected in the form
' SerializeValue writes. SerializeValue and DeserializeFromString form a round trip, while
' LoadFromString reads text in ordinary culture-dependent formats. ParameterTypeInfo supplies a
' display name for each EnumParameterType from a lazily built shared list.
Imports System.ComponentModel
Imports System.Globalization

Namespace Talratra.Testplan.Common.Project
Public Class ProjectParameter
    Public Sub New(Definition As ParameterDefinition)
        _Definition = Definition
        Value = DeserializeFromString(Definition.DefaultValue, Definition)
    End Sub

    Private _Definition As ParameterDefinition
    Public ReadOnly Property Definition As ParameterDefinition
        Get
            Return _Definition
        End Get
    End Property

    Private _Value As Object
    Public Property Value As Object
        Get
            Return _Value
        End Get
        Set(value As Object)
            _Value = value
        End Set
    End Property

    ''' <summary>
    ''' Produces the stored text for Value based on the definition's type. When Value holds a
    ''' different runtime type it falls back to a type default: False, the current time, 0, "0" or
    ''' empty text. Dates are written as tick counts and doubles in en-US format, so 2.5 becomes
    ''' "2.5" on any machine, which is the form DeserializeFromString reads back.
    ''' </summary>
    Public Function SerializeValue() As String
        Dim Result As String = ""
        Select Case Definition.ParameterType
            Case EnumParameterType.Bool
                Dim DefaultValue As Boolean = False
                Result = DefaultValue.ToString
                If TypeOf Value Is Boolean Then
                    Result = CBool(Value).ToString
                End If
            Case EnumParameterType.Date
                Dim DefaultValue As Date = Now
                Result = DefaultValue.Ticks.ToString
                If TypeOf Value Is Date Then
                    Result = CDate(Value).Ticks.ToString
                End If
            Case EnumParameterType.Double
                Dim DefaultValue As Double = 0
                Result = DefaultValue.ToString(CultureInfo.GetCultureInfo("en-US"))
                If TypeOf Value Is Double Then
                    Result = CDbl(Value).ToString(CultureInfo.GetCultureInfo("en-US"))
                End If
            Case EnumParameterType.Text
                Result = ""
                If TypeOf Value Is String Then
                    Result = Value
                End If
            Case EnumParameterType.Integer
                Result = "0"
                If TypeOf Value Is Integer Then
                    Result = CInt(Value).ToString
                End If
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' The copy shares the same Definition object. The constructor first parses the default value,
    ''' and the initializer then overwrites it with this instance's Value object.
    ''' </summary>
    Public Function Copy() As ProjectParameter
        Return New ProjectParameter(Definition) With {.Value = Value}
    End Function

    ''' <summary>
    ''' Inverse of SerializeValue: Date text is read as ticks and Double text in en-US format. A
    ''' parameter type not handled here yields Nothing, and parse failures fall back to the helpers'
    ''' defaults instead of throwing.
    ''' </summary>
    Public Shared Function DeserializeFromString(Value As String, Definition As ParameterDefinition) As Object
        Dim Result As Object = Nothing
        Select Case Definition.ParameterType
            Case EnumParameterType.Bool
                Result = GetBoolFromString(Value)
            Case EnumParameterType.Date
                Result = GetDateFormString(Value)
            Case EnumParameterType.Double
                Result = GetDoubleFromStringInv(Value)
            Case EnumParameterType.Integer
                Result = GetIntegerFromString(Value)
            Case EnumParameterType.Text
                Result = Value
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Unlike DeserializeFromString, this parses dates through Convert.ToDateTime and doubles in
    ''' the current culture, so "1,5" gives 1.5 under a culture with a comma decimal separator. An
    ''' unparsable date becomes the current time.
    ''' </summary>
    Public Shared Function LoadFromString(Value As String, Definition As ParameterDefinition) As Object
        Dim Result As Object = Nothing
        Select Case Definition.ParameterType
            Case EnumParameterType.Bool
                Result = GetBoolFromString(Value)
            Case EnumParameterType.Date
                Dim NewDate As Date
                Try
                    NewDate = Convert.ToDateTime(Value)
                Catch ex As Exception
                    NewDate = Now
                End Try
                Result = NewDate
            Case EnumParameterType.Double
                Result = GetDoubleFromString(Value)
            Case EnumParameterType.Integer
                Result = GetIntegerFromString(Value)
            Case EnumParameterType.Text
                Result = Value
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Any conversion failure, such as "1.5" or a number past the Int32 range, is swallowed and
    ''' returns 0.
    ''' </summary>
    Private Shared Function GetIntegerFromString(Value As String) As Integer
        Dim Result As Integer
        Try
            Result = Convert.ToInt32(Value)
        Catch ex As Exception
        End Try
        Return Result
    End Function

    Private Shared Function GetDoubleFromStringInv(Value As String) As Double
        Dim Result As Double = 0.0
        Try
            Result = Convert.ToDouble(Value, CultureInfo.GetCultureInfo("en-US"))
        Catch ex As Exception
        End Try
        Return Result
    End Function

    Private Shared Function GetDoubleFromString(Value As String) As Double
        Dim Result As Double = 0.0
        Try
            Result = Convert.ToDouble(Value)
        Catch ex As Exception
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Expects a tick count such as the one SerializeValue writes. Non-numeric text, or a count
    ''' outside the Date range such as "-1", yields the current time rather than an error.
    ''' </summary>
    Private Shared Function GetDateFormString(Value As String) As Date
        Dim Result As Date
        Dim DateTicks As Long
        If Long.TryParse(Value, DateTicks) Then
            Try
                Result = New Date(DateTicks)
            Catch ex As Exception
                Result = Now
            End Try
        Else
            Result = Now
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Convert.ToBoolean accepts "True" or "false" in any letter case; any other text is swallowed
    ''' and gives False.
    ''' </summary>
    Private Shared Function GetBoolFromString(Value As String) As Boolean
        Dim Result As Boolean
        Try
            Result = Convert.ToBoolean(Value)
        Catch ex As Exception
        End Try
        Return Result
    End Function
End Class

''' <summary>
''' Describes one selectable parameter type with its localized name. The private constructor means
''' instances exist only in the shared list.
''' </summary>
Public Class ParameterTypeInfo
    Private Sub New(Type As EnumParameterType, DisplayName As String)
        _ParameterType = Type
        _DisplayName = DisplayName
    End Sub

    Private Shared mList As List(Of ParameterTypeInfo)

    Private _ParameterType As EnumParameterType
    Public ReadOnly Property ParameterType As EnumParameterType
        Get
            Return _ParameterType
        End Get
    End Property

    Private _DisplayName As String
    Public ReadOnly Property DisplayName As String
        Get
            Return _DisplayName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' Builds the five entries on the first call and returns the same list object afterwards, so
    ''' changes made to it are seen by every caller.
    ''' </summary>
    Public Shared Function GetList() As List(Of ParameterTypeInfo)
        If mList Is Nothing Then
            mList = New List(Of ParameterTypeInfo)
            mList.Add(New ParameterTypeInfo(EnumParameterType.Text, My.Resources.ParameterType_Text))
            mList.Add(New ParameterTypeInfo(EnumParameterType.Integer, My.Resources.ParameterType_Integer))
            mList.Add(New ParameterTypeInfo(EnumParameterType.Double, My.Resources.ParameterType_Double))
            mList.Add(New ParameterTypeInfo(EnumParameterType.Date, My.Resources.ParameterType_Date))
            mList.Add(New ParameterTypeInfo(EnumParameterType.Bool, My.Resources.ParameterType_Bool))
        End If
        Return mList
    End Function

    ''' <summary>
    ''' Returns Nothing when the type has no entry in the list.
    ''' </summary>
    Public Shared Function GetByType(ParameterType As EnumParameterType) As ParameterTypeInfo
        Return GetList.FirstOrDefault(Function(t) t.ParameterType = ParameterType)
    End Function

End Class
End Namespace
