' Pairs enum values with localized display names from the resources so they can be shown and
' picked through IEnumTypeInfo. Each class builds its full list once on first request, stores it
' in a shared field and hands back that same list on later calls. The lookup and subset functions
' all read from that cached list. As a result, every caller receives the same item instances.
' DimensionTypeInfo also carries a short code string for each dimension kind.
Option Strict On
Option Explicit On

Namespace Talratra.Testplan.Common.TestStep


    Public Class DeviationTypeInfo
        Implements IEnumTypeInfo

        ''' <summary>
        ''' Stays Nothing until the first GetDeviationTypeList call. After that the same list object
        ''' is returned to every caller, so any change a caller makes to it is seen by all later
        ''' callers.
        ''' </summary>
        Private Shared mDeviationList As List(Of DeviationTypeInfo)

        Private _Id As Integer
        Private _DeviationType As EnumDeviationType
        Private _DisplayName As String

        Public Sub New(ByVal DeviationType As EnumDeviationType, ByVal DisplayName As String)
            ' Id is taken from the enum's integer value, so Id and DeviationType always refer to
            ' the same enum member.
            Me._Id = CInt(DeviationType)
            Me._DeviationType = DeviationType
            Me._DisplayName = DisplayName
        End Sub

        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
            Get
                Return _Id
            End Get
        End Property

        Public ReadOnly Property DeviationType As EnumDeviationType
            Get
                Return _DeviationType
            End Get
        End Property

        Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
            Get
                Return _DisplayName
            End Get
        End Property

        Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
            Return Me.DisplayName
        End Function


        Public Shared Function GetDeviationTypeListSimple() As List(Of DeviationTypeInfo)
            ' The LINQ filter builds a new list and leaves the cached one untouched. It keeps the
            ' original order and drops only the ISO entry, giving four of the five items.
            Dim List = DeviationTypeInfo.GetDeviationTypeList
            Dim List2 = (From t In List
                         Where t.DeviationType <> EnumDeviationType.ISO).ToList
            Return List2
        End Function


        Public Shared Function GetDeviationTypeList() As List(Of DeviationTypeInfo)

            ' return cached list
            If Not IsNothing(mDeviationList) Then Return mDeviationList

            ' else create new list
            mDeviationList = New List(Of DeviationTypeInfo)

            ' The order of these Add calls sets the order in which items appear in any list shown
            ' to the user.
            mDeviationList.Add(New DeviationTypeInfo(EnumDeviationType.None, My.Resources.DeviationType_None))
            mDeviationList.Add(New DeviationTypeInfo(EnumDeviationType.ISO, My.Resources.DeviationType_ISO))
            mDeviationList.Add(New DeviationTypeInfo(EnumDeviationType.Value, My.Resources.DeviationType_LowerUpper))
            mDeviationList.Add(New DeviationTypeInfo(EnumDeviationType.MIN, My.Resources.DeviationType_MIN))
            mDeviationList.Add(New DeviationTypeInfo(EnumDeviationType.MAX, My.Resources.DeviationType_MAX))

            Return mDeviationList
        End Function

        ''' <summary>
        ''' FirstOrDefault returns Nothing when the value is not one of the five cached entries.
        ''' </summary>
        Public Shared Function GetDeviationType(ByVal DeviationType As EnumDeviationType) As DeviationTypeInfo
            Return (From d In GetDeviationTypeList()
                    Where d.DeviationType = DeviationType).FirstOrDefault
        End Function

    End Class

    Public Class DimensionTypeInfo
        Implements IEnumTypeInfo

        ''' <summary>
        ''' Cached the same way as mDeviationList: it is filled on the first GetList call and
        ''' returned as the same shared instance afterwards.
        ''' </summary>
        Private Shared mDimensionTypeList As List(Of DimensionTypeInfo)

        Private _Id As Integer
        Private _DisplayName As String
        Private _DimensionType As EnumDimensionType
        Private _ShortCut As String

        ''' <summary>
        ''' The constructor is private, so instances come only from GetList. Lookups therefore
        ''' return the cached objects themselves.
        ''' </summary>
        Private Sub New(ByVal DimensionType As EnumDimensionType, ByVal DisplayName As String, ByVal ShortCut As String)
            Me._Id = CInt(DimensionType)
            Me._DimensionType = DimensionType
            Me._DisplayName = DisplayName
            Me._ShortCut = ShortCut
        End Sub

        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
            Get
                Return _Id
            End Get
        End Property

        Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
            Get
                Return _DisplayName
            End Get
        End Property

        Public ReadOnly Property DimensionType As EnumDimensionType
            Get
                Return _DimensionType
            End Get
        End Property

        Public ReadOnly Property ShortCut As String
            Get
                Return _ShortCut
            End Get
        End Property

        Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
            Return Me.DisplayName
        End Function


        Public Shared Function GetList() As List(Of DimensionTypeInfo)

            ' return cached list
            If Not IsNothing(mDimensionTypeList) Then Return mDimensionTypeList

            ' else create new list
            mDimensionTypeList = New List(Of DimensionTypeInfo)

            ' The third argument becomes ShortCut. The order of these calls is the order used for
            ' display.
            mDimensionTypeList.Add(New DimensionTypeInfo(EnumDimensionType.Length, My.Resources.DimensionType_Length, "L"))
            mDimensionTypeList.Add(New DimensionTypeInfo(EnumDimensionType.Diameter, My.Resources.DimensionType_Diameter, "AD"))
            mDimensionTypeList.Add(New DimensionTypeInfo(EnumDimensionType.Radius, My.Resources.DimensionType_Radius, "R"))
            mDimensionTypeList.Add(New DimensionTypeInfo(EnumDimensionType.Angle, My.Resources.DimensionType_Angle, "W"))
            mDimensionTypeList.Add(New DimensionTypeInfo(EnumDimensionType.Other, My.Resources.DimensionType_Other, "Q"))

            Return mDimensionTypeList
        End Function


        ''' <summary>
        ''' Returns Object, so callers must cast, as the helpers below do. If the value is not in
        ''' the list, the result is Nothing and the cast passes Nothing through.
        ''' </summary>
        Public Shared Function GetByType(ByVal DimensionType As EnumDimensionType) As Object
            Return GetList().FirstOrDefault(Function(d) d.DimensionType = DimensionType)
        End Function


        ''' <summary>
        ''' Builds a fresh list on every call from three cached items in the fixed order Length,
        ''' Diameter, Radius. Callers can modify the list without affecting the cache.
        ''' </summary>
        Public Shared Function GetDistanceTypes() As List(Of DimensionTypeInfo)
            Return New List(Of DimensionTypeInfo) From {
                CType(GetByType(EnumDimensionType.Length), DimensionTypeInfo),
                CType(GetByType(EnumDimensionType.Diameter), DimensionTypeInfo),
                CType(GetByType(EnumDimensionType.Radius), DimensionTypeInfo)
                }

        End Function

        ''' <summary>
        ''' Like the helpers that follow, this returns a new one-element list that holds the shared
        ''' cached instance.
        ''' </summary>
        Public Shared Function GetLengthTypes() As List(Of DimensionTypeInfo)
            Return New List(Of DimensionTypeInfo) From {CType(GetByType(EnumDimensionType.Length), DimensionTypeInfo)}

        End Function

        Public Shared Function GetDiameterTypes() As List(Of DimensionTypeInfo)
            Return New List(Of DimensionTypeInfo) From {CType(GetByType(EnumDimensionType.Diameter), DimensionTypeInfo)}

        End Function

        Public Shared Function GetAngleTypes() As List(Of DimensionTypeInfo)
            Return New List(Of DimensionTypeInfo) From {CType(GetByType(EnumDimensionType.Angle), DimensionTypeInfo)}

        End Function

    End Class

End Namespace
