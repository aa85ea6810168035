' Pairs each drill point enum value with a display name read from the project resources, so the
' value can be shown as text and mapped back. GetList lazily builds one shared list of three
' entries and GetByType searches that list, while ToString returns the display name so that
' anything converting an entry to a string shows the label.
Namespace Talratra.Testplan.Common.TestStep


    Public Class DrillPointTypeInfo
        Implements IEnumTypeInfo


        ''' <summary>
        ''' Shared cache filled on the first GetList call and Nothing until then.
        ''' </summary>
        Private Shared mList As List(Of DrillPointTypeInfo)

        Private _Id As Integer
        Private _DrillPointType As EnumDrillPointType
        Private _DisplayName As String

        Public Sub New(Type As EnumDrillPointType, DisplayName As String)
            ' The enum's underlying integer value becomes the Id, so Id and DrillPointType
            ' describe the same value for every entry.
            _Id = Type
            _DrillPointType = Type
            _DisplayName = DisplayName
        End Sub

        Public ReadOnly Property Id As Integer Implements IEnumTypeInfo.Id
            Get
                Return _Id
            End Get
        End Property

        <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.TypeProperty)>
        Public ReadOnly Property DrillPointType As EnumDrillPointType
            Get
                Return _DrillPointType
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
        Public Shared Function GetList() As List(Of DrillPointTypeInfo)
            ' The list is built only once, and later calls return that same instance, so every
            ' caller sees the same entries.
            If mList Is Nothing Then
                mList = New List(Of DrillPointTypeInfo)
                mList.Add(New DrillPointTypeInfo(EnumDrillPointType.Undefined, My.Resources.DrillPointType_Undefined))
                mList.Add(New DrillPointTypeInfo(EnumDrillPointType.Flat, My.Resources.DrillPointType_Flat))
                mList.Add(New DrillPointTypeInfo(EnumDrillPointType.Angle, My.Resources.DrillPointType_Angle))
            End If
            Return mList
        End Function

        <DisplayTypeHelper(DisplayTypeHelperAttribute.EnumElementType.ConvertFunction)>
        Public Shared Function GetByType(DrillPointType As EnumDrillPointType) As Object
            ' Returns the first entry whose type matches, or Nothing when the value is not
            ' Undefined, Flat or Angle, for example an enum cast from an unlisted integer.
            Return GetList().FirstOrDefault(Function(t) t.DrillPointType = DrillPointType)
        End Function

    End Class

End Namespace
