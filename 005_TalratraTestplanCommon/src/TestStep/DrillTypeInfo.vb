' Maps each of the four drill hole enum values to a resource display name and exposes them as a
' cached list with a lookup by value. The constructor is private, so the only instances are the
' ones GetList creates, and GetByType returns one of those shared objects or Nothing. Id carries
' the enum's integer value for the shared interface, and ToString yields the display name.
Namespace Talratra.Testplan.Common.TestStep

    ''' <summary>
    ''' Stellt Informationen zu einer Drill Art (Bohrungsart) bereit
    ''' </summary>
    Public Class DrillTypeInfo
        Implements IEnumTypeInfo

        ''' <summary>
        ''' Created lazily by GetList and reused by every later call; Nothing before the first call.
        ''' </summary>
        Private Shared mList As List(Of DrillTypeInfo)

        Private _Id As Integer
        Private _HoleType As EnumDrillType
        Private _DisplayName As String

        Private Sub New(Type As EnumDrillType, DisplayName As String)
            ' An implicit enum-to-Integer conversion, so each entry's Id is whatever integer
            ' EnumDrillType assigns to that member.
            _Id = Type
            _HoleType = Type
            _DisplayName = DisplayName
        End Sub

        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
            Get
                Return _Id
            End Get
        End Property

        <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.TypeProperty)>
        Public ReadOnly Property HoleType As EnumDrillType
            Get
                Return _HoleType
            End Get
        End Property

        Public ReadOnly Property DisplayName As String Implements IEnumTypeInfo.DisplayName
            Get
                Return _DisplayName
            End Get
        End Property

        Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
            Return DisplayName
        End Function

        <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ListFunction)>
        Public Shared Function GetList() As List(Of DrillTypeInfo)
            ' Callers receive the entries in this order: Drilled, Counterbore, Spotface,
            ' Countersink.
            If mList Is Nothing Then
                mList = New List(Of DrillTypeInfo)
                mList.Add(New DrillTypeInfo(EnumDrillType.Drilled, My.Resources.DrillType_Drilled))
                mList.Add(New DrillTypeInfo(EnumDrillType.Counterbore, My.Resources.DrillType_Counterbore))
                mList.Add(New DrillTypeInfo(EnumDrillType.Spotface, My.Resources.DrillType_Spotface))
                mList.Add(New DrillTypeInfo(EnumDrillType.Countersink, My.Resources.DrillType_Countersink))
            End If
            Return mList
        End Function

        <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ConvertFunction)>
        Public Shared Function GetByType(HoleType As EnumDrillType) As DrillTypeInfo
            ' Unlike the drill point variant, this returns the typed entry, and a value not in the
            ' list yields Nothing.
            Return GetList().FirstOrDefault(Function(t) t.HoleType = HoleType)
        End Function

    End Class

End Namespace
