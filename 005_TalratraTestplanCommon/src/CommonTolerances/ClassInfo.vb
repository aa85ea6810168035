' Holds a tolerance class's ID, name and built-in flag, plus the list of sets that belong to it.
' ToString returns the name.
Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.CommonTolerances
Public Class ClassInfo
    Private mSets As New List(Of SetInfo)

    Public Sub New(ID As Integer, Name As String, BuildIn As Boolean)
        Me.ID = ID
        Me.Name = Name
        Me.BuildIn = BuildIn
    End Sub

    Public Property ID As Integer
    Public Property Name As String
    Public Property BuildIn As Boolean

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Each call returns the same list instance and there is no setter, so callers add or remove
    ''' sets directly in this list.
    ''' </summary>
    Public ReadOnly Property Sets As List(Of SetInfo)
        Get
            Return mSets
        End Get
    End Property
End Class
End Namespace
