' Provides a fixed, lazily built catalogue of dimension classes. Each entry pairs an
' EnumDimensionClass value with an upper-case internal name, used in the settings files, and a
' localized display name from resources. Callers never construct instances: they go through
' DimensionClasses or one of the two lookups, and all of these share the single cached list.
Namespace Talratra.Testplan.Common.CommonTolerances
    Public Class DimensionClassInfo
        Implements IEnumTypeInfo

        Private Shared mDimensionClasses As List(Of DimensionClassInfo)

        ''' <summary>
        ''' Id receives the numeric value of the enum, so Id and Type always agree.
        ''' </summary>
        Private Sub New(Type As EnumDimensionClass, InternalName As String, DisplayName As String)
            _Id = Type
            _Type = Type
            _DisplayName = DisplayName
            _InternalName = InternalName
        End Sub

        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
        Public ReadOnly Property Type As EnumDimensionClass
        Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
        Public ReadOnly Property InternalName As String

        Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
            Return DisplayName
        End Function

        Public Shared ReadOnly Property DimensionClasses As List(Of DimensionClassInfo)
            Get
                ' The list is built on first access only, so display names are read from resources
                ' once and kept for as long as the shared field lives.
                If mDimensionClasses Is Nothing Then
                    mDimensionClasses = New List(Of DimensionClassInfo)()
                    mDimensionClasses.Add(New DimensionClassInfo(EnumDimensionClass.Length, "LENGTH", My.Resources.DimensionClassLength))
                    mDimensionClasses.Add(New DimensionClassInfo(EnumDimensionClass.BrokenEdges, "BROKEEDGES", My.Resources.DimensionClassBrokeEdges))
                    mDimensionClasses.Add(New DimensionClassInfo(EnumDimensionClass.Angle, "ANGLE", My.Resources.DimensionClassAngle))
                    mDimensionClasses.Add(New DimensionClassInfo(EnumDimensionClass.Undefined, "UNDEFINED", My.Resources.DimensionClassUndefined))
                End If
                Return mDimensionClasses
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when no entry carries the given type.
        ''' </summary>
        Public Shared Function GetDimensionClassByType(Type As EnumDimensionClass) As DimensionClassInfo
            Return DimensionClasses.Where(Function(c) c.Type = Type).FirstOrDefault
        End Function

        Public Shared Function GetDimensionClassByInternalName(InternalName As String) As DimensionClassInfo
            ' The input is trimmed and upper-cased before comparing, so " length " matches LENGTH.
            ' An unknown or blank name falls back to the LENGTH entry instead of returning
            ' Nothing.
            Dim ret As DimensionClassInfo = DimensionClasses.Where(Function(c) c.InternalName = Trim(InternalName).ToUpperInvariant).FirstOrDefault
            If ret Is Nothing Then
                ret = DimensionClasses.Where(Function(c) c.InternalName = "LENGTH").First
            End If
            Return ret
        End Function
    End Class
End Namespace
