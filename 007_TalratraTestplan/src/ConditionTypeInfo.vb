' Describes the known condition kinds: each has a display name, a condition type and the kind of
' value it expects. Instances exist only inside a shared list that is built on first use, and
' lookups by type go through that list.
Imports Talratra.Testplan.Common

Public Class ConditionTypeInfo
    Private Shared mConditionTypeList As List(Of ConditionTypeInfo)

    ''' <summary>
    ''' The constructor is private, so the only instances are the ones GetList creates. Each
    ''' condition type therefore has exactly one shared object.
    ''' </summary>
    Private Sub New(DisplayName As String, ConditionType As EnumConditionType, ValueType As EnumValueType)
        mDisplayName = DisplayName
        mConditionType = ConditionType
        mValueType = ValueType
    End Sub

    Public ReadOnly Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
    End Property
    Private mDisplayName As String

    Public ReadOnly Property ConditionType() As EnumConditionType
        Get
            Return mConditionType
        End Get
    End Property
    Private mConditionType As EnumConditionType

    Public ReadOnly Property ValueType() As EnumValueType
        Get
            Return mValueType
        End Get
    End Property
    Private mValueType As EnumValueType

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    Public Shared Function GetByType(ConditionType As EnumConditionType) As ConditionTypeInfo
        ' If a type is not in the list, the result is Nothing.
        Return GetList.Where(Function(c) c.ConditionType = ConditionType).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The list is built once, on the first call, with two entries. Later calls return the same
    ''' list object, so anything a caller adds to it stays for every user.
    ''' </summary>
    Public Shared Function GetList() As List(Of ConditionTypeInfo)
        If mConditionTypeList Is Nothing Then
            mConditionTypeList = New List(Of ConditionTypeInfo)
            mConditionTypeList.Add(New ConditionTypeInfo("Number of Values", EnumConditionType.ValueCount, EnumValueType.Numeric))
            mConditionTypeList.Add(New ConditionTypeInfo("Contains Character", EnumConditionType.ContainsChar, EnumValueType.Text))
        End If
        Return mConditionTypeList
    End Function

End Class
