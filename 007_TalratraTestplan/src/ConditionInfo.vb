' Holds one test condition, made of a type, a value text and a negate flag, and checks a text
' against it. IsValid sends the text to the check that the type selects and then inverts the
' answer when Negate is set. Clone gives an editable copy of the condition.
Imports Talratra.Testplan.Common

Public Class ConditionInfo

    Public Sub New()
    End Sub

    Public Property Type As ConditionTypeInfo
        Get
            Return mType
        End Get
        Set(ByVal value As ConditionTypeInfo)
            mType = value
        End Set
    End Property
    Private mType As ConditionTypeInfo

    Public Property Value As String
        Get
            Return mValue
        End Get
        Set(ByVal value As String)
            mValue = value
        End Set
    End Property
    Private mValue As String

    Public Property Negate As Boolean
        Get
            Return mNegate
        End Get
        Set(ByVal value As Boolean)
            mNegate = value
        End Set
    End Property
    Private mNegate As Boolean

    ''' <summary>
    ''' Condition types other than the two handled here leave Result at True, and Negate still flips
    ''' it.
    ''' </summary>
    Public Function IsValid(ByVal Text As String) As Boolean
        Dim Result As Boolean = True

        Select Case Type.ConditionType
            Case EnumConditionType.ValueCount
                Result = ValueCount(Text)
            Case EnumConditionType.ContainsChar
                Result = ContainsChar(Text)
        End Select
        If (Negate = True) Then
            Result = Not Result
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Empty or blank text never matches. Any other text matches case-insensitively when it holds
    ''' Value anywhere, so "m8x1" matches the value "X".
    ''' </summary>
    Private Function ContainsChar(ByVal Text As String) As Boolean
        Dim Result As Boolean
        If Trim(Text) = "" Then
            Result = False
        Else
            Result = Text.ToUpperInvariant().Contains(Value.ToUpperInvariant)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Counts runs of characters that parse as a number. The character that breaks a run is
    ''' dropped unless it parses as a number itself, in which case it starts the next run. A run
    ''' may not end in "-", so "10-20" and "10x20" both count 2.
    ''' </summary>
    Private Function ValueCount(ByVal Text As String) As Boolean
        Dim c As String
        Dim s As String = ""
        Dim PrevNumeric As Boolean = False
        Dim NumericValueCount As Integer = 0
        Dim s2 As String

        For Each c In Text
            s2 = s & c
            ' The "-" check stops a lone or trailing minus sign from joining a run. This is why
            ' "10-20" counts as two values and not one.
            If (IsNumeric(s2) And Not (s2.EndsWith("-"))) Then
                PrevNumeric = True
                s = s2
            Else
                If (PrevNumeric = True) Then
                    NumericValueCount += 1
                End If
                If (IsNumeric(c) And Not (c.EndsWith("-"))) Then
                    PrevNumeric = True
                    s = c
                Else
                    PrevNumeric = False
                    s = ""
                End If
            End If
        Next
        If (PrevNumeric = True) Then
            NumericValueCount += 1
        End If

        ' Value is a string, and it is compared as a number with the count of runs. For example,
        ' "10-20" with Value "2" gives True.
        Return (NumericValueCount = Value)

    End Function

    ''' <summary>
    ''' Members are copied one by one, so the copy shares the same ConditionTypeInfo object.
    ''' Changing Value or Negate on the copy leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As ConditionInfo
        Return New ConditionInfo With {
            .Type = Me.Type,
            .Value = Me.Value,
            .Negate = Me.Negate
        }
    End Function
End Class
