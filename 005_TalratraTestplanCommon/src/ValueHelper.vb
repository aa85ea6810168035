Imports System.Windows.Forms
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common
    ''' <summary>
    ''' This class is used to handle values out of excel table
    ''' </summary>
    Public Class ValueHelper

#Region "Methods"

        ''' <summary>
        ''' Converts the id string or Group id list ";" separated value ID string to ";" separated DisplayString (Presentation value)
        ''' </summary>
        Public Shared Function ConvertToDisplayString(IDString As String) As Object
            Dim builder = New System.Text.StringBuilder
            ' IDString must not be Nothing. Each ID is trimmed, so "A ; B" and "A;B" resolve the
            ' same way.
            Dim ids = (From id In IDString.Split(";"c) Select Trim(id)).ToList
            For Each idText As String In ids
                ' Get item even from groups
                Dim val = (From v As ExportValueBase In ExportTypeInfo.CommonValueList Where String.Equals(v.ID.ToString, idText, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
                ' The "; " separator is added only before the second and later found names. An ID
                ' found in neither list adds nothing, so "A; x; B" with x unknown gives two names.
                If val IsNot Nothing Then
                    If builder.Length > 0 Then builder.Append("; ")
                    builder.Append(val.DisplayName)
                Else
                    ' Try to find a known value from types too
                    val = (From v As ExportValueBase In ExportTypeInfo.TypeValueList Where String.Equals(v.ID.ToString, idText, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
                    ' A common value wins over a type value with the same ID, matched
                    ' case-insensitively. Type values are qualified by their type, e.g. type "T"
                    ' with value "Beta" gives "T.Beta".
                    If val IsNot Nothing Then
                        If builder.Length > 0 Then builder.Append("; ")
                        builder.Append(val.TypeInfo.DisplayName + "." + val.DisplayName)
                    End If
                End If
            Next

            ' Always a String, even though the declared type is Object.
            Return builder.ToString
        End Function

        ''' <summary>
        ''' Converts a ";" separated id list to a list of value objects
        ''' </summary>
        Public Shared Function ConvertToValueList(ValueLine As String) As List(Of ExportValueBase)
            Dim res = New List(Of ExportValueBase)
            Dim ids As New List(Of String)
            ids.AddRange((From v In ValueLine.Split(";"c) Select Trim(v)))
            ' Input order is kept and a repeated ID adds the value again. Unknown IDs are dropped,
            ' so the result can be shorter than the split line.
            For Each valID As String In ids
                ' Get item even from groups
                Dim val = (From v As ExportValueBase In ExportTypeInfo.CommonValueList Where String.Equals(v.ID.ToString, valID, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
                If val IsNot Nothing Then
                    res.Add(val)
                Else
                    ' Try to find a known value from types too
                    val = (From v As ExportValueBase In ExportTypeInfo.TypeValueList Where String.Equals(v.ID.ToString, valID, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
                    If val IsNot Nothing Then
                        res.Add(val)
                    End If
                End If
            Next
            Return res
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Represents an exportvalue within a selectable list
    ''' </summary>
    Public Class ValueItem
        Inherits ListViewItem

        Private _Value As Export.ExportValueBase

        Public Sub New(value As ExportValueBase, CommonValue As Boolean)
            Me._Value = value
            ' Same text form as ConvertToDisplayString: common values show their own name, others
            ' are prefixed with their type name and a dot.
            If CommonValue Then
                MyBase.Text = value.DisplayName
            Else
                MyBase.Text = value.TypeInfo.DisplayName + "." + value.DisplayName
            End If
        End Sub

#Region "Properties"

        Public ReadOnly Property Value As Export.ExportValueBase
            Get
                Return Me._Value
            End Get
        End Property

#End Region

    End Class

End Namespace
