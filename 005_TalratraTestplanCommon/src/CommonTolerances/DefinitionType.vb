' Provides a fixed registry of set definition kinds. Each entry pairs an EnumSetDefinitionType
' value with an upper-case internal name and a display name read from resources. The shared list
' is built on first access with two entries, one precision-based and one table-based. The two
' lookup functions search that list by enum value or by internal name. The constructor is private,
' so these entries are the only instances.
Imports Talratra.Testplan.Common

Namespace Talratra.Testplan.Common.CommonTolerances
Public Class DefinitionType
    Private mType As EnumSetDefinitionType, mDisplayName As String, mInternalName As String

    ''' <summary>
    ''' Stays Nothing until DefinitionTypes is first read, then holds the cached list.
    ''' </summary>
    Private Shared mDefinitionTypeList As List(Of DefinitionType)

    Private Sub New(Type As EnumSetDefinitionType, InternalName As String, DisplayName As String)
        mType = Type
        mDisplayName = DisplayName
        mInternalName = InternalName
    End Sub

    Public ReadOnly Property Type As EnumSetDefinitionType
        Get
            Return mType
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return mDisplayName
        End Get
    End Property

    Public ReadOnly Property InternalName As String
        Get
            Return mInternalName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' The display names are read from resources only when the list is first built, so later reads
    ''' return those same strings.
    ''' </summary>
    Public Shared ReadOnly Property DefinitionTypes As List(Of DefinitionType)
        Get
            If mDefinitionTypeList Is Nothing Then
                mDefinitionTypeList = New List(Of DefinitionType)
                mDefinitionTypeList.Add(New DefinitionType(EnumSetDefinitionType.PrecisionBased, "PRECISION", My.Resources.Resources.Options_Tolerances_TypePrecision))
                mDefinitionTypeList.Add(New DefinitionType(EnumSetDefinitionType.TableBased, "TABLE", My.Resources.Resources.Options_Tolerances_TypeTable))
            End If

            Return mDefinitionTypeList
        End Get
    End Property

    Public Shared Function GetDefinitionTypeByType(Type As EnumSetDefinitionType) As DefinitionType
        ' Returns Nothing when no entry has this enum value.
        Return DefinitionTypes.Where(Function(d) d.Type = Type).FirstOrDefault()
    End Function

    Public Shared Function GetDefinitionTypeByInternalName(InternalName As String) As DefinitionType
        ' The argument is trimmed and upper-cased before comparing, so " precision " matches
        ' "PRECISION". An unmatched name gives Nothing.
        Return DefinitionTypes.Where(Function(d) d.InternalName = Trim(InternalName).ToUpperInvariant()).FirstOrDefault()
    End Function

End Class
End Namespace
